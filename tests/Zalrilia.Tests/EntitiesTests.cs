/*
 * Checks each monster's fixed identity and that current stats equal base plus progression times
 * level. It also checks that those stats follow replaced base and progression models, that energy
 * at zero kills a monster for three turns, and how the two collections add, hold and remove
 * members.
 */
using Xunit;
using Zalrilia.Entities;
using Zalrilia.Entities.ElementsDeCombat;
using Zalrilia.Entities.LesMonstres;

namespace Zalrilia.Tests
{
    public class EntitiesTests
    {
        [Fact]
        public void LionAtLevelThreeHasItsIdentityAndStats()
        {
            Lion lion = new Lion { NivXP = 3 };

            Assert.Equal("Lion", lion.Nom);
            Assert.Equal(1, lion.Id);
            Assert.Equal(33, lion.Rarete);
            Assert.Equal(67, lion.CaractActuelle.Attaque);
            // Life at level 3 is 88 + 7 × 3 = 109.
            Assert.Equal(88 + 7 * 3, lion.CaractActuelle.PVie);
        }

        [Fact]
        public void DorsaAndSoyaHaveTheirOwnIdentity()
        {
            Dorsa dorsa = new Dorsa();
            Soya soya = new Soya();

            Assert.Equal(new object[] { "Dorsa", 2 }, new object[] { dorsa.Nom, dorsa.Id });
            Assert.Equal(new object[] { "Soya", 3 }, new object[] { soya.Nom, soya.Id });
            // Rarete arrives through an int ref and a byte cast, so Dorsa's 40 must come through
            // nonzero.
            Assert.NotEqual(0, dorsa.Rarete);
            Assert.NotEqual(0, soya.CaractBase.Attaque);
        }

        [Fact]
        public void CurrentStatsFollowReplacedModels()
        {
            Lion lion = new Lion { NivXP = 2 };
            Assert.Equal(55 + 4 * 2, lion.CaractActuelle.Attaque);

            lion.CaractBase = new MonstreCaractModel(1, 1, 1, 10, 1, 1);
            lion.CaractProgression = new MonstreCaractModel(1, 1, 1, 5, 1, 1);

            // The cached CaractActuelle is recomputed from whichever models are set at read time:
            // 10 + 5 × 2 = 20.
            Assert.Equal(20, lion.CaractActuelle.Attaque);
        }

        [Fact]
        public void EnergyAtZeroKillsTheMonsterForThreeTurns()
        {
            Soya soya = new Soya();
            Assert.Equal(MonstreEtatType.Vivant, soya.Etat.EtatType);

            // Only an exact zero calls FaireMourrir, passing EnTour and 3 turns.
            soya.EnergyLevel = 0;

            Assert.Equal(MonstreEtatType.Mort, soya.Etat.EtatType);
            Assert.Equal(AffecteQuand.EnTour, soya.Etat.EtatAffecteQuand);
            Assert.Equal(3, soya.Etat.NbIterationEtat);
        }

        [Fact]
        public void NewCollectionsStartEmptyAndHoldWhatIsAdded()
        {
            MonstresCollection equipe = new MonstresCollection();
            Lion lion = new Lion();
            Assert.Equal(0, equipe.Count);
            equipe.Add(lion);
            Assert.Contains(lion, equipe);
            // Remove returns true only when the monster was present.
            Assert.True(equipe.Remove(lion));
            Assert.Equal(0, equipe.Count);

            HabileteCollection habiletes = new HabileteCollection();
            Habilete griffe = new Habilete { Nom = "Griffe", Magnitude = 12 };
            habiletes.Add(griffe);
            habiletes.Add(new Habilete { Nom = "Morsure" });
            Assert.Equal(2, habiletes.Count);
            // First gives the earliest added ability, so the collection keeps insertion order.
            Assert.Same(griffe, System.Linq.Enumerable.First(habiletes));
        }
    }
}
