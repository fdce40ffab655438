/*
 * Draws the explorer bar's border in a separate control and cuts that control down to a frame. On
 * every resize, the window region becomes the client rectangle minus a copy inflated by
 * regionInflation, so only the outer band is shown. Painting is passed on to the owning bar.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar
{
    [ToolboxItem(false)]
    internal class FrameControl : Control
    {
        private System.ComponentModel.Container components = null;
        private ExplorerBar explorerBar;
        /// <summary>
        /// Needs a negative value to leave a band. For example, -2 on a 100x50 client excludes the
        /// inner 96x46 and leaves a 2-pixel ring. Zero or a positive value excludes the whole area.
        /// </summary>
        internal int regionInflation = 0;

        internal FrameControl(ExplorerBar explorerBar)
        {
            InitializeComponent();
            // Together with TabStop, this keeps the frame out of focus and tab order.
            SetStyle(ControlStyles.Selectable, false);
            SetStyle(ControlStyles.DoubleBuffer, true);

            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            
            TabStop = false;
            this.explorerBar = explorerBar;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            // The region is rebuilt only here, so a new regionInflation applies after the next
            // resize.
            UpdateRegion();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (explorerBar != null)
            {
                explorerBar.DrawBorder(e.Graphics);
            }
        }

        private void UpdateRegion()
        {
            Rectangle rect = ClientRectangle;
            Region rgn = new Region(rect);
            rect.Inflate(regionInflation, regionInflation);
            rgn.Exclude(rect);
            Region = rgn;
        }
    }
}
