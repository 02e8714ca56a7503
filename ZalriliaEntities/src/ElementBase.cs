/*
 * Abstract base for items and abilities that act on a target MonstreBase through the abstract
 * Utiliser method. Each one carries a name, an element, an effect kind, a cost and an active flag.
 */
using System.Xml.Serialization;
using Zalrilia.Entities.LaBoutique;

namespace Zalrilia.Entities
{
    /// <summary>
    /// XmlSerializer must know these concrete types in advance to read and write values typed as
    /// ElementBase.
    /// </summary>
    [XmlInclude(typeof(Habilete)), XmlInclude(typeof(ItemEnergie)), XmlInclude(typeof(ItemSphereCapture))]
    public abstract class ElementBase : Nomable
    {
        public abstract void Utiliser(MonstreBase monstreCible);

        private ElementType typeElement;
        public bool EstActif { get; set; }


        /// <summary>
        /// Until it is set, the backing field holds 0, which is not a defined ElementType member
        /// because the named values run from 10 to 40.
        /// </summary>
        public ElementType TypeElement
        {
            get { return typeElement; }
            set { typeElement = value; }
        }
        public ElementEffetType TypeEffet { get; set; }

        public int Cout { get; set; }

    }
}
