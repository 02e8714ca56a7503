/*
 * HUD label type deriving from HudLabel, adding only a constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaHudLabel : HudLabel
    {
        public ZalriliaHudLabel() { }
    }
}
