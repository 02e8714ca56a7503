/*
 * Tracks a monster's condition, the unit it is counted in, and a count. A new instance starts as
 * Vivant with EnTour and 0. ChangerEtat sets only the unit and the count, while FaireMourrir also
 * sets Mort.
 */
namespace Zalrilia.Entities
{
    public class MonstreEtat
    {
        public int NbIterationEtat { get; set; }
        public MonstreEtatType EtatType { get; set; }
        public ElementsDeCombat.AffecteQuand EtatAffecteQuand { get; set; }

        /// <summary>
        /// Leaves EtatType unchanged.
        /// </summary>
        public void ChangerEtat(ElementsDeCombat.AffecteQuand affecteQuand, int nbIteration)
        {
            this.EtatAffecteQuand = affecteQuand;
            this.NbIterationEtat = nbIteration;
        }

        /// <summary>
        /// Called without arguments, it sets Mort for three turns.
        /// </summary>
        public void FaireMourrir(ElementsDeCombat.AffecteQuand affecteQuand = ElementsDeCombat.AffecteQuand.EnTour, int nbIteration = 3)
        {
            this.EtatType = MonstreEtatType.Mort;
            this.EtatAffecteQuand = affecteQuand;
            this.NbIterationEtat = nbIteration;
        }

    }
}
