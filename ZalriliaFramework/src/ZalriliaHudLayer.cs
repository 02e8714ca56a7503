/*
 * HUD layer type deriving from HudLayer, adding only a constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaHudLayer : HudLayer
    {
        public ZalriliaHudLayer() { }
    }
}
