/*
 * Applies an element's effect to a monster by calling the element's own Utiliser.
 */
using Zalrilia.Entities;

namespace Zalrilia.Business
{
    static class EffectHelper
    {
        internal static void ApplyEffect(ElementBase element, MonstreBase monstre)
        {
            element.Utiliser(monstre);
        }
    }
}
