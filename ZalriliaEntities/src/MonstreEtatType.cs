/*
 * Monster conditions with values 0 to 4; because Vivant is 0, a new MonstreEtat starts in that
 * state.
 */
namespace Zalrilia.Entities
{
    public enum MonstreEtatType
    {
        Vivant,
        Mort,
        Paralyse,
        Endormis,
        Empoisonne
    }
}
