/*
 * Shares names and values with ElementType, so a cast between the two keeps the matching member.
 */
namespace Zalrilia.Entities
{
    public enum MonstreType
    {
        Feu = 10,
        Air = 20,
        Eau = 30,
        Terre = 40
    }
}
