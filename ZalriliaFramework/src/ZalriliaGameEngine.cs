/*
 * Engine type deriving from GameEngine, adding only a parameterless constructor.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public class ZalriliaGameEngine : GameEngine
    {
        public ZalriliaGameEngine() { }
    }
}
