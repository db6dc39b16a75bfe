/*
 * A button whose Selectable style is off, so it cannot receive focus.
 */
using System.Windows.Forms;

namespace OBLEVIO
{
    public class UnselectableButton : Button
    {
        public UnselectableButton()  
        {
            SetStyle(ControlStyles.Selectable, false);
        }
    }
}
