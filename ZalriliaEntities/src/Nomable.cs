/*
 * Abstract base giving subclasses one settable Nom, which is null until it is assigned.
 */
namespace Zalrilia.Entities
{
    public abstract class Nomable
    {
        private string nom;

        public string Nom
        {
            get { return nom; }
            set { nom = value; }
        }

    }
}
