/*
 * A kind of ElementBase that adds an integer magnitude and duration, both 0 by default. Its
 * Utiliser override branches on the inherited element type.
 */
namespace Zalrilia.Entities
{
    public class Habilete : ElementBase
    {
        #region Propriétés

        private int magnitude;

        public int Magnitude
        {
            get { return magnitude; }
            set { magnitude = value; }
        }

        private int duree;

        public int Duree
        {
            get { return duree; }
            set { duree = value; }
        }

        #endregion

        public override void Utiliser(MonstreBase monstreCible)
        {
            switch (base.TypeElement)
            {
                case ElementType.Air:
                    break;
                case ElementType.Eau:
                    break;
                case ElementType.Feu:
                    break;
                case ElementType.Terre:
                    break;
                default:
                    break;
            }
        }
    }
}
