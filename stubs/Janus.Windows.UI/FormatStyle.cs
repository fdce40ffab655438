// Stands in for the format style objects of the Janus UI and EditControls libraries (a tab strip's
// or a combo item's look): plain settings.
using System.Drawing;

namespace Janus.Windows.UI
{
    public class UIFormatStyle
    {
        public int Alpha { get; set; }

        public Color BackColor { get; set; }
    }
}
