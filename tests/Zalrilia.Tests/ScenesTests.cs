/*
 * Loads the menu scene into an engine and checks that it holds one layer with the background image
 * and the title label. It then runs the engine until the rendered pixel just under the title's top
 * edge turns Azure.
 */
using System.Drawing;
using System.Linq;
using System.Threading;
using Xunit;
using Zalrilia.Framework;
using Zalrilia.Framework.GdiGaming;
using Zalrilia.UI.Process.GameScenes;

namespace Zalrilia.Tests
{
    public class ScenesTests
    {
        [Fact]
        public void MenuSceneShowsItsBackgroundAndTitle()
        {
            ZalriliaRenderCanvas canvas = new ZalriliaRenderCanvas();
            ZalriliaGameEngine engine = new ZalriliaGameEngine { Canvas = canvas };
            GameSceneMenu menu = new GameSceneMenu();
            engine.LoadScene(menu);

            HudLayer layer = menu.HudLayers.Single();
            Assert.IsType<GameSceneMenu.BG>(layer.Images.Single());
            HudLabel titre = layer.Labels.Single();
            Assert.Equal("Zalrilia - Start Game", titre.Text);

            Color centre = Color.Empty;
            engine.Start();
            // Polls at most 200 times, 50 ms apart, which is about ten seconds, and stops as soon
            // as the colour appears.
            for (int i = 0; i < 200 && centre.ToArgb() != Color.Azure.ToArgb(); i++)
            {
                Thread.Sleep(50);
                Image buffer = canvas.GetDisplayBuffer();
                lock (buffer)
                {
                    centre = ((Bitmap)buffer).GetPixel(320, titre.ActualBounds.Top + 1);
                }
            }
            engine.Stop();

            // Colours are compared as ARGB values, since Color equality also compares names.
            Assert.Equal(Color.Azure.ToArgb(), centre.ToArgb());
            Assert.InRange(titre.ActualBounds.Top, 200, 240);
        }
    }
}
