using System.Xml.Serialization;
using Zalrilia.Entities.ElementsDeCombat;
using Zalrilia.Entities.LesMonstres;

namespace Zalrilia.Entities
{
    /// <summary> /// Représente le code d'un monstre pour la version de l'application
    /// </summary>
    [XmlInclude(typeof(Lion)), XmlInclude(typeof(Dorsa)), XmlInclude(typeof(Soya))]
    public abstract class MonstreBase
    {
        int id;

        string nom;

        string surNom;

        MonstreType monstreType;

        byte rarete;

        int nivXP;

        int pointsXP = 0;

        int energyLevel;

        MonstreEtat etat;

        MonstreCaractModel caracteristiquesBase;

        MonstreCaractModel caracteristiquesProgression;

        MonstreCaractActuelle caracteristiquesActuelle;

        HabileteCollection habiletesPossible;

        HabileteCollection habiletesActuelle;

        /// <summary>
        /// Id du monstre correspond au MonstreDictionary
        /// </summary>
        public int Id
        {
            get
            {
                return id;
            }

            set
            {
                id = value;
            }
        }
        public string Nom
        {
            get
            {
                return nom;
            }

            set
            {
                nom = value;
            }
        }
        public string SurNom
        {
            get
            {
                return surNom;
            }

            set
            {
                surNom = value;
            }
        }
        
     

        /// <summary>
        /// Rareté du monstre sur 5
        /// </summary>
        public byte Rarete
        {
            get
            {
                return rarete;
            }

            set
            {
                rarete = value;
            }
        }

        /// <summary>
        /// Affecte la performance des caractéristiques
        /// </summary>
        public int NivXP
        {
            get
            {
                return nivXP;
            }

            set
            {
                nivXP = value;
            }
        }

        public int PointsXP
        {
            get
            {
                return pointsXP;
            }

            set
            {
                pointsXP = value;
            }
        }

        /// <summary>
        /// Calcule l'état du monstre en fonction du niveau d'énergie.
        /// </summary>
        public int EnergyLevel
        {
            get
            {
                return energyLevel;
            }

            set
            {
                energyLevel = value;
                // Only an exact zero triggers dying, and every such assignment calls FaireMourrir
                // again; a negative value leaves the state unchanged. The constructor gives every
                // monster an Etat.
                if (energyLevel == 0)
                    Etat.FaireMourrir(AffecteQuand.EnTour, 3);
            }
        }

        public MonstreType MonstreType
        {
            get
            {
                return monstreType;
            }

            set
            {
                monstreType = value;
            }
        }

        public MonstreEtat Etat
        {
            get
            {
                return etat;
            }

            set
            {
                etat = value;
            }
        }

        public MonstreCaractModel CaractBase
        {
            get
            {
                return caracteristiquesBase;
            }

            set
            {
                caracteristiquesBase = value;
            }
        }

        public MonstreCaractModel CaractProgression
        {
            get
            {
                return caracteristiquesProgression;
            }

            set
            {
                caracteristiquesProgression = value;
            }
        }

        public MonstreCaractActuelle CaractActuelle
        {

            get
            {
                // The instance is created once, from the base and progression models current at
                // that moment.
                if (caracteristiquesActuelle == null)
                    caracteristiquesActuelle= new MonstreCaractActuelle(CaractBase, CaractProgression);
                // Values are recomputed on every read from CaractBase, CaractProgression and
                // NivXP, so a change to NivXP shows on the next read. The same object is returned
                // each time, so a reference a caller keeps is also updated by later reads.
                caracteristiquesActuelle.UpdateActualCaracteristiques(CaractBase, caracteristiquesProgression, NivXP);
                return caracteristiquesActuelle;
            }

            set
            {
                // A replacement instance is still overwritten with recomputed values on the next
                // read.
                caracteristiquesActuelle = value;
            }
        }

        public HabileteCollection HabiletesPossible
        {
            get
            {
                return habiletesPossible;
            }

            set
            {
                habiletesPossible = value;
            }
        }

        public HabileteCollection HabiletesActuelle
        {
            get
            {
                return habiletesActuelle;
            }

            set
            {
                habiletesActuelle = value;
            }
        }


        /// <summary> /// Initialise les propriétés fixes du monstre. Inscrit dans le constructeur de la classe héritée.
        /// </summary>
        /// <param name="Nom">Nom du monstre.</param>
        /// <param name="Id">Id du monstre. correspond au MonstreDictionary</param>
        /// <param name="Rarete">Rareté du monstre sur 5.</param>
        public abstract void InitialiserProprieteFixe(ref string Nom, ref int Id, ref int Rarete);
        /// <summary> /// Défini les caractéristiques de base du monstre.
        /// </summary>
        public abstract MonstreCaractModel DefinirMonstreCaracteristiqueBase();
        /// <summary> /// défini les niveaux de progression d'un monstre. Si la progression est de 10 pour
        /// Force bas-corps, le monstre doit avoir Force bas-corps à 20 (au dessus de 10 donc)
        /// pour faire mal lors de certaines attaques.
        /// </summary>
        public abstract MonstreCaractModel DefinirMonstreCaracteristiqueProgression();


        /// <summary>
        /// These abstract methods run before the derived constructor body, so an override can rely
        /// only on the derived class's field initializers, not on values that body assigns.
        /// </summary>
        public MonstreBase()
        {
            // Base values are set before progression, so an override of the progression method can
            // read CaractBase but not CaractProgression.
            CaractBase = DefinirMonstreCaracteristiqueBase();
            CaractProgression = DefinirMonstreCaracteristiqueProgression();
            int rareteFixe = 0;
            InitialiserProprieteFixe(ref nom, ref id, ref rareteFixe);
            rarete = (byte)rareteFixe;
            etat = new MonstreEtat();
        }
    }
}
