/*
 * Six difficulty levels with values 0 to 5 in declaration order.
 */
namespace Zalrilia.Entities
{
    public enum NiveauDifficulteCombat
    {
        Novice,
        Debutant,
        Veterant,
        Expert,
        Maitre,
        Legende
    }
}
