/*
 * Edits a TimeLineItem's text in place with a borderless TextBox hosted inside a control that
 * paints its own one-pixel border lines. Resizing insets the TextBox by one pixel so those lines
 * stay visible. Enter and Escape are routed to the TimeLine's ValidateEdit and StopEdit.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine
{
    internal class InPlaceCellEditControl : System.Windows.Forms.Control
    {
        internal TextBox textBox;
        private System.ComponentModel.Container components = null;

        private TimeLineFormatStyle cachedStyle = null;
        public bool showLeftBorder = true;
        public bool showRightBorder = true;
        private TimeLineItem cell = null;
        private TimeLine timeLine = null;

        public InPlaceCellEditControl(TimeLine timeLine, TimeLineItem item, bool useDefaultMenu)
        {
            InitializeComponent();
            base.SetStyle(ControlStyles.UserPaint, true);
            base.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            base.SetStyle(ControlStyles.DoubleBuffer, true);
            this.cell = item;
            this.timeLine = timeLine;
            // The TextBox fills the client area until the first resize insets it.
            textBox.Bounds = base.ClientRectangle;
            textBox.Text = item.Text;
            // When the default menu is not wanted, an empty ContextMenu replaces the TextBox's
            // built-in edit menu.
            if (!useDefaultMenu)
            {
                textBox.ContextMenu = new ContextMenu();
            }
        }

        /// <summary>
        /// Style precedence, lowest first: timeline items style with the control's alpha defaults, then
        /// the item own style, then the selected style.
        /// </summary>
        private void CalcTextLayout()
        {
            // The result is held in cachedStyle; each Override layers the later style over the
            // earlier one.
            this.cachedStyle = new TimeLineFormatStyle(this.timeLine.ItemsFormatStyle, this.timeLine.ResolvedAlpha, this.timeLine.ResolvedBackColorAlphaMode, this.timeLine.ResolvedForeColorAlphaMode);
            if (cell.FormatStyle != null)
            {
                this.cachedStyle = this.cachedStyle.Override(this.cell.FormatStyle);
            }
            this.cachedStyle = this.cachedStyle.Override(this.timeLine.SelectedFormatStyle);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // The pen from GetBorderPen is disposed at the end of this method, so each paint takes
            // a fresh one.
            Pen darkPen = this.timeLine.GetBorderPen();
            if (this.showLeftBorder)
            {
                e.Graphics.DrawLine(darkPen, base.ClientRectangle.Left, base.ClientRectangle.Top, base.ClientRectangle.Left, base.ClientRectangle.Bottom);
            }
            if (this.showRightBorder)
            {
                // Right and Bottom are exclusive, so the right and bottom lines are drawn one
                // pixel in. For example, at width 100 the right line is at x 99.
                e.Graphics.DrawLine(darkPen, base.ClientRectangle.Right - 1, base.ClientRectangle.Top, base.ClientRectangle.Right - 1, base.ClientRectangle.Bottom);
            }
            e.Graphics.DrawLine(darkPen, base.ClientRectangle.Left, base.ClientRectangle.Top, base.ClientRectangle.Right, base.ClientRectangle.Top);
            e.Graphics.DrawLine(darkPen, base.ClientRectangle.Left, base.ClientRectangle.Bottom - 1, base.ClientRectangle.Right, base.ClientRectangle.Bottom - 1);
            darkPen.Dispose();
            darkPen = null;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Rectangle clientRectangle = base.ClientRectangle;
            // For example, a 100 x 20 client area gives the TextBox bounds (1, 1, 98, 18), inside
            // the painted lines.
            clientRectangle.Inflate(-1, -1);
            textBox.Bounds = clientRectangle;
            // Moves the caret to the end of the text and scrolls there, so the text end stays
            // visible after the resize.
            textBox.SelectionStart = textBox.Text.Length;
            textBox.ScrollToCaret();
            Janus.Windows.TimeLine.Internal.ListBoxUtils.SetTextBoxMargin(textBox);
        }

        protected override void Dispose(bool disposing)
        {
            // The TextBox is disposed whatever disposing is, and set to null so a second call
            // skips it.
            if (this.textBox != null)
            {
                this.textBox.Dispose();
                this.textBox = null;
            }
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            // Enter and Escape are consumed here by returning true; all other keys go to the base
            // handling.
            if (keyData == Keys.Enter)
            {
                this.timeLine.ValidateEdit();
                return true;
            }
            if (keyData == Keys.Escape)
            {
                this.timeLine.StopEdit();
                return true;
            }
            return base.ProcessDialogKey(keyData);
        }

        private void InitializeComponent()
        {
            this.textBox = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // textBox
            // 
             this.textBox.AutoSize = false;
             this.textBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
             this.textBox.Location = new System.Drawing.Point(17, 17);
             this.textBox.Name = "textBox";
             this.textBox.Size = new System.Drawing.Size(0, 0);
             this.textBox.TabIndex = 0;
             this.textBox.Text = "";
             this.textBox.WordWrap = false;
            //
            // InPlaceCellEditControl
            //
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.textBox});
            this.ResumeLayout(false);
        }
    }
}
