/*
 * Bundles the player's monster, the opposing monster and the Gamer into one object; each one stays
 * null until it is set.
 */
using Zalrilia.Entities.LaBoutique;

namespace Zalrilia.Entities.GamingData
{
    public class GameData
    {
        public MonstreBase MonstreJoueur { get; set; }
        public MonstreBase MonstreOpposant { get; set; }
        public Gamer Gamer { get; set; }
    }
}
