/*
 * Abstract audio type over GameAudio, handing the engine to its base.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public abstract class ZalriliaGameAudio : GameAudio
    {
        public ZalriliaGameAudio(GameEngine engine) : base(engine) { }
    }
}
