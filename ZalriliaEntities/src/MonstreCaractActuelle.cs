namespace Zalrilia.Entities
{
    /// <summary>
    /// Stats derived as Base + Prog × level. The inherited properties hold the computed result.
    /// </summary>
    public class MonstreCaractActuelle : MonstreCaractModel
    {
        internal MonstreCaractModel Prog;
        internal MonstreCaractModel Base;

        public MonstreCaractActuelle()
        {
            Base = new MonstreCaractModel();
            Prog = new MonstreCaractModel();
        }

        /// <summary>
        /// Stores the given references rather than copies.
        /// </summary>
        public MonstreCaractActuelle(MonstreCaractModel baseCaracteristique, MonstreCaractModel progression) : this()
        {
            Base = baseCaracteristique;
            Prog = progression;
        }

        /// <summary>
        /// Uses the given base and progression. For example, Lion at level 3 gets attack 55 + 4×3
        /// = 67. Level 0 yields the base stats, and int arithmetic wraps silently on overflow.
        /// </summary>
        public void UpdateActualCaracteristiques(MonstreCaractModel baseCaracteristique, MonstreCaractModel progression, int niveauXP)
        {
            this.Attaque = baseCaracteristique.Attaque + progression.Attaque * niveauXP;
            this.Defense = baseCaracteristique.Defense + progression.Defense * niveauXP;
            this.PEnergie = baseCaracteristique.PEnergie + progression.PEnergie * niveauXP;
            this.PVie = baseCaracteristique.PVie + progression.PVie * niveauXP;
            this.RegenPEnergie = baseCaracteristique.RegenPEnergie + progression.RegenPEnergie * niveauXP;
            this.Volonte = baseCaracteristique.Volonte + progression.Volonte * niveauXP;
        }
    }
}
