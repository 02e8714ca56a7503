/*
 * Plain holder for six integer monster statistics. The parameterless constructor leaves every stat
 * at 0, and the five-argument constructor leaves Volonte at 0.
 */
namespace Zalrilia.Entities
{
    public class MonstreCaractModel
    {
        public MonstreCaractModel()
        {
        }

        /// <summary>
        /// Assignment order differs from parameter order, but each argument still goes to its own
        /// property, for example pointVie to PVie.
        /// </summary>
        public MonstreCaractModel(int pointVie, int pointEnergie, int regenEnergie, int attaque, int defense)
        {
            PEnergie = pointEnergie;
            PVie = pointVie;
            RegenPEnergie = regenEnergie;
            Attaque = attaque;
            Defense = defense;
        }

        /// <summary>
        /// The arguments follow the property order: life, energy, regen, attack, defense, then
        /// will.
        /// </summary>
        public MonstreCaractModel(int pVie, int pEnergie, int regenEnergie, int attaque, int defense, int volonte) : this(pVie, pEnergie, regenEnergie, attaque, defense)
        {
            Volonte = volonte;
        }

        /// <summary>
        /// All six stats are public settable ints with no range checks, so negative values are
        /// stored as given.
        /// </summary>
        public int PVie { get; set; }
        public int PEnergie { get; set; }
        public int RegenPEnergie { get; set; }
        public int Attaque { get; set; }
        public int Defense { get; set; }
        public int Volonte { get; set; }
    }
}
