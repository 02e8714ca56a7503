namespace Zalrilia.Entities.LesMonstres
{
    public partial class Soya : MonstreBase
    {
    }
}
