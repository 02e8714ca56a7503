/*
 * Defines Soya's fixed monster data through the same three overrides: base stats, progression
 * stats, and name, id and rarity.
 */
namespace Zalrilia.Entities.LesMonstres
{
    public partial class Soya
    {
        /// <summary>
        /// Level-0 stats: life 80, energy 85, regen 7, attack 48, defense 20, will 95.
        /// </summary>
        public override MonstreCaractModel DefinirMonstreCaracteristiqueBase()
        {
            return new MonstreCaractModel(80, 85, 7, 48, 20, 95);
        }

        public override MonstreCaractModel DefinirMonstreCaracteristiqueProgression()
        {
            // Uses the same order as the base stats: life 6, energy 9, regen 5, attack 4, defense
            // 3, will 7.
            return new MonstreCaractModel(6, 9, 5, 4, 3, 7);
        }

        public override void InitialiserProprieteFixe(ref string Nom, ref int Id, ref int Rarete)
        {
            Nom = "Soya";
            Id = 3;
            Rarete = 25;
        }
    }
}
