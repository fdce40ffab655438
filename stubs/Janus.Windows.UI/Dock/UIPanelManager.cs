// Stands in for the Janus docking panels' manager (namespace Janus.Windows.UI.Dock): the program
// only asks it for the colours of its visual style. Office2003 and VS2005 take Windows Forms'
// professional (Office-like) colours, the other styles the system colours.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.UI.Dock
{
    public enum PanelVisualStyle
    {
        Standard,
        OfficeXP,
        Office2003,
        VS2005,
        OneNote,
        Office2007
    }

    public enum PanelColors
    {
        Selected
    }

    public class UIPanelManager : Component
    {
        public PanelVisualStyle VisualStyle { get; set; }

        public Color GetDefaultColor(PanelColors color)
        {
            bool office = VisualStyle == PanelVisualStyle.Office2003 || VisualStyle == PanelVisualStyle.VS2005;
            return office ? ProfessionalColors.ButtonSelectedHighlight : SystemColors.Highlight;
        }
    }
}
