// Stands in for the Janus command bars' UIRebar: the panel along one side of the form that holds
// the command bars.
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UIRebar : Panel, ISupportInitialize
    {
        public UIRebar()
        {
            CommandBars = new UICommandBarCollection(this);
        }

        public UICommandManager CommandManager { get; set; }

        public UICommandBarCollection CommandBars { get; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
