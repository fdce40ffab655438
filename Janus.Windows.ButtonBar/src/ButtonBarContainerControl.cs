/*
 * A panel that hosts the contents of one ButtonBarGroup inside its ButtonBar and hands its
 * painting to that bar. The internal constructor records the owning bar and the group. OnPaint
 * uses them to let the bar owner-draw the group background or to paint the bar's own control
 * background. Dispose uses them to clear the group's container flag and refresh the bar's layout.
 * Both constructors set the same double-buffered, user-painted styles before InitializeComponent
 * creates the components container.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Drawing2D;
using Janus.Windows.ButtonBar.Design;
namespace Janus.Windows.ButtonBar
{
#pragma warning disable 1591
    [ToolboxItem(false), 
    Designer(typeof(Janus.Windows.ButtonBar.Design.ContainerDesigner))]
    public class ButtonBarContainerControl : Panel
    {
        private System.ComponentModel.Container components = null;
        internal ButtonBar bar = null;
        internal ButtonBarGroup currentGroup = null;
        internal bool autoScroll = true;
        internal Brush office2003Brush = null;

        internal bool IsToolStripLoad = false;

        /// <summary>
        /// Leaves bar and currentGroup null, so OnPaint paints nothing and Dispose skips the layout
        /// refresh until they are assigned.
        /// </summary>
        public ButtonBarContainerControl()
        {
            this.SetStyle(ControlStyles.ContainerControl, true);
            this.SetStyle(ControlStyles.ResizeRedraw, true);
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.DoubleBuffer, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            InitializeComponent();
        }

        internal ButtonBarContainerControl(ButtonBar owner, ButtonBarGroup group)
        {
            this.SetStyle(ControlStyles.ContainerControl, true);
            this.SetStyle(ControlStyles.ResizeRedraw, true);
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.DoubleBuffer, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            InitializeComponent();
            bar = owner;
            currentGroup = group;
        }

        public ButtonBar ButtonBar
        {
            get { return bar; }
        }
        public ButtonBarGroup Group
        {
            get { return currentGroup; }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (this.autoScroll && this.currentGroup != null)
            {
                bool selected = this.currentGroup.Selected;
            }
        }

        /// <summary>
        /// Left empty so the base panel does not fill its background; OnPaint covers the whole area
        /// through the bar instead.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            bool handled = false;
            // Without an owner bar nothing is painted at all.
            if (this.bar != null)
            {
                if (this.bar.IsOwnerDrawnArea(OwnerDrawnArea.GroupBackground))
                {
                    // The bounds passed are the bar's workArea, not this panel's client rectangle,
                    // together with the group this panel hosts.
                    DrawButtonBarAreaEventArgs args = new DrawButtonBarAreaEventArgs(
                        e.Graphics, this.bar, ButtonBarArea.GroupBackground,
                        this.bar.workArea, this.currentGroup);
                    this.bar.RaiseDrawButtonBarArea(args);
                    handled = args.Handled;
                }
                // Falls back to the bar's own background when the area is not owner-drawn or when
                // the handler leaves Handled false.
                if (!handled)
                    this.bar.DrawControlBackground(e.Graphics, base.ClientRectangle, e.ClipRectangle);
            }
        }
        protected override void Dispose(bool disposing)
        {
            // Clears the group's Container flag and then recomputes the bar's layout, so the group
            // is laid out without this panel; this happens before the base disposal runs.
            if (this.currentGroup != null && this.currentGroup.Container)
            {
                this.currentGroup.Container = false;
                this.bar.RefreshLayout(true);
            }
            if (this.ContainsFocus)
            {
                PaintHelper.CleanFocusFlags(this.bar);
            }
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }
        #endregion
    }
#pragma warning restore 1591
}
