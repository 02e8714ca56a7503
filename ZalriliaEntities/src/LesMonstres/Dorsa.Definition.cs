/*
 * Defines Dorsa's fixed monster data by overriding base hooks: its level-0 stats, its progression
 * stats, and its name, id and rarity.
 */
namespace Zalrilia.Entities.LesMonstres
{
    public partial class Dorsa
    {
        /// <summary>
        /// Level-0 stats: life 95, energy 70, regen 6, attack 50, defense 28, will 80.
        /// </summary>
        public override MonstreCaractModel DefinirMonstreCaracteristiqueBase()
        {
            return new MonstreCaractModel(95, 70, 6, 50, 28, 80);
        }

        public override MonstreCaractModel DefinirMonstreCaracteristiqueProgression()
        {
            // Uses the same constructor order as the base stats: life 8, energy 7, regen 4, attack
            // 3, defense 5, will 5.
            return new MonstreCaractModel(8, 7, 4, 3, 5, 5);
        }

        public override void InitialiserProprieteFixe(ref string Nom, ref int Id, ref int Rarete)
        {
            Nom = "Dorsa";
            Id = 2;
            Rarete = 40;
        }
    }
}
