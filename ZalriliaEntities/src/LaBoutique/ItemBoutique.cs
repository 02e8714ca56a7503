/*
 * Shop items share this abstract base, whose default Utiliser does nothing.
 */
namespace Zalrilia.Entities.LaBoutique
{
    public abstract class ItemBoutique : ElementBase
    {
        /// <summary>
        /// The target is never read, so passing null raises no error.
        /// </summary>
        public override void Utiliser(MonstreBase monstreCible)
        {
        }
    }
}
