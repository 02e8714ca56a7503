/*
 * Render canvas type deriving from RenderCanvas, adding only a constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaRenderCanvas : RenderCanvas
    {
        public ZalriliaRenderCanvas() { }
    }
}
