/*
 * Supplies Lion's fixed data: base stats, per-level gains, and its name, id and rarity, which go
 * back through ref parameters.
 */
namespace Zalrilia.Entities.LesMonstres
{
    public class Lion : MonstreBase
    {
        public override MonstreCaractModel DefinirMonstreCaracteristiqueBase()
        {
            // Arguments are in the order life, energy, regen, attack, defense, will, so the base
            // attack is 55.
            return new MonstreCaractModel(88, 77, 5, 55, 22, 88);
        }

        public override MonstreCaractModel DefinirMonstreCaracteristiqueProgression()
        {
            // Same order; for example, defense grows by 4 per level.
            return new MonstreCaractModel(7, 8, 4, 4, 4, 6);
        }

        public override void InitialiserProprieteFixe(ref string Nom, ref int Id, ref int Rarete)
        {
            Nom = "Lion";
            Id = 1;
            Rarete = 33;
        }
    }
}
