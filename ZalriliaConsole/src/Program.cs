/*
 * Builds a Gamer with Argent set to 100 and a new MonstresCollection, then returns without using
 * it.
 */
using Zalrilia.Entities;

namespace ZalriliaConsole
{
    class Program
    {
        static void Main(string[] args)
        {
            Gamer gamer = new Gamer();

            gamer.Argent = 100;

            gamer.EquipeMonstres = new MonstresCollection();
        }
    }
}
