// Stands in for the Janus edit controls' UIButton, UICheckBox, UIRadioButton and UIProgressBar:
// the Windows Forms Button, CheckBox, RadioButton and ProgressBar. A UIButton draws its face as its
// VisualStyle does, whatever its BackColor (a system button face; under Office 2003 a light
// gradient), with its image and its caption in ForeColor over it; with ButtonStyle DropDown it opens
// its DropDownContextMenu below itself when clicked. The other visual styles are plain settings.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using PushButtonState = System.Windows.Forms.VisualStyles.PushButtonState;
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

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle face = ClientRectangle;
            bool over = face.Contains(PointToClient(MousePosition));
            bool pressed = Capture && over && MouseButtons == MouseButtons.Left;
            if (VisualStyle == VisualStyle.Office2003)
            {
                Color light = pressed ? SystemColors.Control : SystemColors.ControlLightLight;
                Color dark = pressed ? SystemColors.ControlLightLight : SystemColors.Control;
                using (LinearGradientBrush brush = new LinearGradientBrush(face, light, dark, LinearGradientMode.Vertical))
                    g.FillRectangle(brush, face);
                ControlPaint.DrawBorder(g, face, over && Enabled ? SystemColors.Highlight : SystemColors.ControlDark, ButtonBorderStyle.Solid);
            }
            else
            {
                PushButtonState state = !Enabled ? PushButtonState.Disabled : pressed ? PushButtonState.Pressed
                    : over ? PushButtonState.Hot : IsDefault ? PushButtonState.Default : PushButtonState.Normal;
                ButtonRenderer.DrawButton(g, face, state);
            }
            Rectangle inner = Rectangle.Inflate(face, -3, -2);
            Image image = Image;
            if (image != null)
            {
                Rectangle place = Place(inner, image.Size, ImageAlign);
                if (Enabled)
                    g.DrawImage(image, place);
                else
                    ControlPaint.DrawImageDisabled(g, image, place.X, place.Y, BackColor);
            }
            TextRenderer.DrawText(g, Text, Font, inner, Enabled ? ForeColor : SystemColors.GrayText, Flags(TextAlign) | TextFormatFlags.WordBreak);
            if (Focused && ShowFocusCues)
                ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(face, -3, -3));
        }

        // The rectangle of size at alignment in bounds.
        private static Rectangle Place(Rectangle bounds, Size size, ContentAlignment alignment)
        {
            int bits = (int)alignment;
            int column = (bits & 0x111) != 0 ? 0 : (bits & 0x222) != 0 ? 1 : 2;
            int row = bits < 0x10 ? 0 : bits < 0x100 ? 1 : 2;
            return new Rectangle(bounds.X + (bounds.Width - size.Width) * column / 2, bounds.Y + (bounds.Height - size.Height) * row / 2, size.Width, size.Height);
        }

        private static TextFormatFlags Flags(ContentAlignment alignment)
        {
            int bits = (int)alignment;
            TextFormatFlags flags = (bits & 0x111) != 0 ? TextFormatFlags.Left : (bits & 0x222) != 0 ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Right;
            return flags | (bits < 0x10 ? TextFormatFlags.Top : bits < 0x100 ? TextFormatFlags.VerticalCenter : TextFormatFlags.Bottom);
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
