namespace Zalrilia.Entities.LaBoutique
{
    /// <summary>
    /// Hides ElementBase.TypeEffet, so the value read depends on the static type of the reference.
    /// </summary>
    public abstract class ItemBoutique : ElementBase
    {
        public ElementEffetType TypeEffet {get; set;}

        public override void Utiliser(MonstreBase monstreCible)
        {
        }
    }
}
