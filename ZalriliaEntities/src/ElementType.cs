/*
 * Element kinds with explicit values 10 to 40, which match MonstreType name for name.
 */
namespace Zalrilia.Entities
{
    public enum ElementType
    {
        Feu = 10,
        Air = 20,
        Eau = 30,
        Terre = 40
    }
}
