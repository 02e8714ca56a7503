/*
 * Abstract game object type deriving from GameObject with no additions.
 */
using Zalrilia.Framework.GdiGaming;

namespace Zalrilia.Framework
{
    public abstract class ZalriliaGameObject : GameObject
    {
        protected ZalriliaGameObject() { }
    }
}
