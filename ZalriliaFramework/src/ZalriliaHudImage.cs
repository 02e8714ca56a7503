/*
 * HUD image type deriving from HudImage, adding only a constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaHudImage : HudImage
    {
        public ZalriliaHudImage() { }
    }
}
