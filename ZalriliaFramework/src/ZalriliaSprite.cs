/*
 * Sprite type deriving from Sprite, adding only a parameterless constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaSprite : Sprite
    {
        public ZalriliaSprite() { }
    }
}
