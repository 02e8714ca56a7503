/*
 * Sets up the "Menu" scene: on load it builds one HUD layer holding a background image and a title
 * start label. The nested background sizes its single sprite from "background.png" and paints a
 * faint hatch over the clip area after its base drawing.
 */
namespace Zalrilia.UI.Process.GameScenes
{
    public class GameSceneMenu : Zalrilia.Framework.GdiGaming.GameScene
    {
        public override string Name
        {
            get
            {
                return "Menu";
            }
        }
  
 
        /// <summary>
        /// Base loading runs first, and the layer gets its image and label before it joins the
        /// scene.
        /// </summary>
        protected override void OnLoad(Zalrilia.Framework.GdiGaming.GameEngineEventArgs e)
        {
            base.OnLoad(e);

            Framework.ZalriliaHudLayer mainUI = new Framework.ZalriliaHudLayer();
            BG bg = new BG();
            mainUI.Images.Add(bg);

            TitleStartLabel label = new TitleStartLabel();
            mainUI.Labels.Add(label);
            this.HudLayers.Add(mainUI);
        }

        public class BG : Framework.ZalriliaHudImage
        {
            protected override void OnLoad(Zalrilia.Framework.GdiGaming.GameEngineEventArgs e)
            {
                base.OnLoad(e);

                // The bitmap is read only for its size, so the one frame spans the whole sheet.
                System.Drawing.Bitmap spriteSheet = e.Engine.CurrentScene.GetImageAsset("background.png");

                Framework.ZalriliaSprite sprite = new Framework.ZalriliaSprite();
                sprite.SpriteSheetName = "background.png";
                sprite.SetFrameBounds(new System.Drawing.Rectangle(System.Drawing.Point.Empty, spriteSheet.Size));
                this.Sprites.Add(sprite);

                // Integer halves of the sheet size: an 801×600 sheet gives (400, 300).
                this.Position = new Zalrilia.Framework.GdiGaming.Vector2(spriteSheet.Width/2, spriteSheet.Height/2);
            }

            protected override void OnDraw(Framework.GdiGaming.DrawEventArgs e)
            {
                base.OnDraw(e);

                // Alpha 48 of 255 keeps both hatch colours faint over what the base draw painted.
                System.Drawing.Drawing2D.HatchBrush hatchBrush =
                    new System.Drawing.Drawing2D.HatchBrush(
                        System.Drawing.Drawing2D.HatchStyle.LightHorizontal,
                        System.Drawing.Color.FromArgb(48, System.Drawing.Color.WhiteSmoke),
                        System.Drawing.Color.FromArgb(48, System.Drawing.Color.DarkGray));
                e.PaintEventArgs.Graphics.FillRectangle(hatchBrush, e.PaintEventArgs.ClipRectangle);
                // A new brush is made on every draw, so it is released here.
                hatchBrush.Dispose();
            }
        }

        public GameSceneMenu()
        {

        }
    }
}
