/*
 * Enumerates the units that MonstreEtat.NbIterationEtat counts in; EnTour is 0 and so is the
 * default.
 */
namespace Zalrilia.Entities.ElementsDeCombat
{
    public enum AffecteQuand
    {
        EnTour,
        EnTempsPartie,
        EnNombreDAttaque
    }
}
