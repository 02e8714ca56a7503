using System;
using System.Windows.Forms;
using Zalrilia.Framework;
using Zalrilia.UI.Process.GameScenes;

namespace Zalrilia.Game
{
    static class Program
    {
        /// <summary>
        /// Opens the game's window on the menu scene; the engine runs while the window is shown.
        /// </summary>
        [STAThread]
        static void Main()
        {
            ZalriliaRenderCanvas canvas = new ZalriliaRenderCanvas();
            Form form = new Form();
            form.Text = "Zalrilia";
            form.ClientSize = canvas.Size;
            form.Controls.Add(canvas);

            ZalriliaGameEngine engine = new ZalriliaGameEngine();
            engine.Canvas = canvas;
            engine.LoadScene(new GameSceneMenu());

            form.Shown += (sender, e) => engine.Start();
            form.FormClosed += (sender, e) => engine.Stop();
            Application.Run(form);
        }
    }
}
