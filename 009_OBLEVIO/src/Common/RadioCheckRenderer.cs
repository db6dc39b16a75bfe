/*
 * Paints the check mark of checked tool-strip items as a filled radio button instead of a tick, by
 * replacing only the check step of the professional renderer; everything else keeps its default
 * drawing.
 */
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace OBLEVIO.Common
{
    public class RadioCheckRenderer : ToolStripProfessionalRenderer
    {

        public RadioCheckRenderer()
        {
        }

        protected override void OnRenderItemCheck(ToolStripItemImageRenderEventArgs e)
        {

            // Hovered or keyboard-selected items get the hot look; in both states the button is
            // drawn at the top-left corner of the image rectangle, not centred in it.
            if (e.Item.Selected)
            {
                // highlight state
                RadioButtonRenderer.DrawRadioButton(e.Graphics, e.ImageRectangle.Location,
                    RadioButtonState.CheckedHot);
            }
            else
            {
                // normal checked state
                RadioButtonRenderer.DrawRadioButton(e.Graphics, e.ImageRectangle.Location,
                    RadioButtonState.CheckedNormal);
            }
        }

    }

}
