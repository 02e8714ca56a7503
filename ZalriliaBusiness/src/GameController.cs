/*
 * Game actions on a shared GameData: switching the player's active monster, applying an element to
 * a monster, or using a shop item on one, with each effect worked by the element or item itself.
 */
using Zalrilia.Entities;
using Zalrilia.Entities.LaBoutique;
using Zalrilia.Entities.GamingData;

namespace Zalrilia.Business
{
    public class GameController
    {
        public GameData GameData { get; set; }

        public void ChangerMonstreActif(MonstreBase monstreActif)
        {
            // GameData must be set first; the previous monster is simply overwritten.
            this.GameData.MonstreJoueur = monstreActif;
        }

        /// <summary>
        /// The element applies its own effect to the victim, through EffectHelper.
        /// </summary>
        public void AppliquerElementSurMonstre(ElementBase elementAttaquant, MonstreBase monstreVictime)
        {
            EffectHelper.ApplyEffect(elementAttaquant, monstreVictime);
        }

        /// <summary>
        /// Calls the item's Utiliser directly, not through EffectHelper.
        /// </summary>
        public void UtiliserUnItemBoutique(MonstreBase monstre, ItemBoutique item) => item.Utiliser(monstre);               
    }
}
