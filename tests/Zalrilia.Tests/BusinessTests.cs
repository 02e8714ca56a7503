/*
 * Checks that GameController records the monster made active in GameData.MonstreJoueur and hands
 * the target monster to the element it applies. It also checks that the console program's Main
 * runs to its end without throwing.
 */
using System.Reflection;
using Xunit;
using Zalrilia.Business;
using Zalrilia.Entities;
using Zalrilia.Entities.GamingData;
using Zalrilia.Entities.LesMonstres;

namespace Zalrilia.Tests
{
    public class BusinessTests
    {
        /// <summary>
        /// Records the monster it was used on.
        /// </summary>
        class ElementTemoin : ElementBase
        {
            /// <summary>
            /// Written only by Utiliser, so the test sees exactly the monster the controller passed
            /// in.
            /// </summary>
            public MonstreBase Cible { get; private set; }

            public override void Utiliser(MonstreBase monstreCible)
            {
                Cible = monstreCible;
            }
        }

        [Fact]
        public void ControllerChangesTheActiveMonsterAndAppliesAnElement()
        {
            GameController controller = new GameController { GameData = new GameData() };
            Lion lion = new Lion();
            Dorsa dorsa = new Dorsa();
            ElementTemoin element = new ElementTemoin();

            controller.ChangerMonstreActif(lion);
            controller.AppliquerElementSurMonstre(element, dorsa);

            Assert.Same(lion, controller.GameData.MonstreJoueur);
            Assert.Same(dorsa, element.Cible);
        }

        [Fact]
        public void ConsoleMainRunsToItsEnd()
        {
            // Main is found by reflection, using its type name and non-public static binding,
            // since the test cannot call it directly.
            MethodInfo main = Assembly.Load("ZalriliaConsole").GetType("ZalriliaConsole.Program")
                .GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);

            // An exception thrown inside Main comes back wrapped in TargetInvocationException and
            // fails the test.
            main.Invoke(null, new object[] { new string[0] });
        }
    }
}
