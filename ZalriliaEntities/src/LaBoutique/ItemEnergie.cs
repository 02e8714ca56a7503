/*
 * Shop item type that adds nothing to ItemBoutique; ElementBase lists it for XML serialization.
 */
namespace Zalrilia.Entities.LaBoutique
{
    public class ItemEnergie : ItemBoutique
    {
    }
}
