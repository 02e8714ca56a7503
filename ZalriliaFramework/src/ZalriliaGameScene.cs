/*
 * Abstract scene type deriving from GameScene with no added members.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public abstract class ZalriliaGameScene : GameScene
    {
        protected ZalriliaGameScene() { }
    }
}
