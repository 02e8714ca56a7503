/*
 * Holds one player's name, money, inventory, captured monsters and current team. No property is
 * initialized, so Inventaire, MonstresCaptures and EquipeMonstres stay null until they are
 * assigned.
 */
using Zalrilia.Entities.LaBoutique;

namespace Zalrilia.Entities
{
    public class Gamer
    {
        private string nom;

        public string Nom
        {
            get { return nom; }
            set { nom = value; }
        }
        
        private int argent;

        public int Argent
        {
            get { return argent; }
            set { argent = value; }
        }

        public Inventaire Inventaire { get; set; }

        private MonstresCollection monstres;

        public MonstresCollection MonstresCaptures
        {
            get { return monstres; }
            set { monstres = value; }
        }

        /// <summary>
        /// The team is a collection of its own, and nothing here checks that its members also
        /// appear among the captured monsters.
        /// </summary>
        private MonstresCollection equipeMonstres;

        public MonstresCollection EquipeMonstres
        {
            get { return equipeMonstres; }
            set { equipeMonstres = value; }
        }


    }
}
