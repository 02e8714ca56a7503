namespace Zalrilia.Entities.LesMonstres
{
    public partial class Dorsa : MonstreBase
    {
    }
}
