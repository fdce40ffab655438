// Stands in for the Janus edit controls' UIButton, UICheckBox, UIRadioButton and UIProgressBar:
// the Windows Forms Button, CheckBox, RadioButton and ProgressBar. A UIButton with ButtonStyle
// DropDown opens its DropDownContextMenu below itself when clicked. Visual styles are plain
// settings.
using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.UI;
using Janus.Windows.UI.CommandBars;

namespace Janus.Windows.EditControls
{
    public class UIButton : Button
    {
        private TextAlignment horizontal = TextAlignment.Center, vertical = TextAlignment.Center;

        public ButtonStyle ButtonStyle { get; set; }

        public UIContextMenu DropDownContextMenu { get; set; }

        public VisualStyle VisualStyle { get; set; }

        public TextAlignment TextHorizontalAlignment
        {
            get { return horizontal; }
            set { horizontal = value; Align(); }
        }

        public TextAlignment TextVerticalAlignment
        {
            get { return vertical; }
            set { vertical = value; Align(); }
        }

        private void Align()
        {
            int column = horizontal == TextAlignment.Near ? 0 : horizontal == TextAlignment.Center ? 1 : 2;
            int row = vertical == TextAlignment.Near ? 0 : vertical == TextAlignment.Center ? 1 : 2;
            // ContentAlignment counts TopLeft = 1, TopCenter = 2, TopRight = 4, MiddleLeft = 16, ...
            TextAlign = (ContentAlignment)(1 << (row * 4 + column));
        }

        protected override void OnClick(EventArgs e)
        {
            if (ButtonStyle == ButtonStyle.DropDown && DropDownContextMenu != null)
                DropDownContextMenu.Show(this, new Point(0, Height));
            else
                base.OnClick(e);
        }
    }

    public class UICheckBox : CheckBox
    {
    }

    public class UIRadioButton : RadioButton
    {
    }

    public class UIProgressBar : ProgressBar
    {
        // the callers' designers give it a transparent background, as the Janus bar takes one
        public UIProgressBar()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }
    }
}
