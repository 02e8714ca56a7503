/*
 * Sets up the menu's start caption as an input-taking HUD label with fixed text, font size, colors
 * and stacking order, then runs one update pass during load.
 */
namespace Zalrilia.UI.Process.GameScenes
{
    internal class TitleStartLabel : Framework.ZalriliaHudLabel
    {
        protected override void OnLoad(Zalrilia.Framework.GdiGaming.GameEngineEventArgs e)
        {
            base.OnLoad(e);
            // The label takes player input because this caption acts as the start control.
            base.ProcessInput = true;
            base.Text = "Zalrilia - Start Game";
            base.FontSize = 42;
            base.BackColor = System.Drawing.Color.Azure;
            base.TextColor = System.Drawing.Color.Black;
            base.ZOrder = 10;
            // Runs one update pass right after every property above is set, reusing the load
            // arguments.
            this.OnUpdate(e);
        }

        /// <summary>
        /// Alpha of the shadow brush made in OnDraw, on the 0 to 255 scale, so 5 is about 2%
        /// opaque; a value outside that range makes Color.FromArgb throw.
        /// </summary>
        private int _AlphaDelta = 5;
        private int _AlphaStep = 5;

        protected override void OnDraw(Zalrilia.Framework.GdiGaming.DrawEventArgs e)
        {
            base.OnDraw(e);
            var shadow = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(_AlphaDelta,
                                                System.Drawing.Color.DarkGray));
            shadow.Dispose();
        }
    }
}
