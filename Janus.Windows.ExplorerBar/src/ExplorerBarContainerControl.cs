using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Janus.Windows.ExplorerBar.Design;

namespace Janus.Windows.ExplorerBar
{
    [Serializable]
    [ToolboxItem(false)]
    [Designer(typeof(ContainerDesigner))]
    public class ExplorerBarContainerControl : Panel
    {
        private System.ComponentModel.Container components = null;
        // this is the same as Parent.
        internal ExplorerBar owner = null; 
        internal ExplorerBarGroup group = null;
        internal ExplorerBarItem item = null;
        internal bool allowResize = true;
        private ExplorerBarFormatStyle _formatStyle = null;

        /// <summary>
        /// Initializes a new instance of the <see cref="ExplorerBarContainerControl"/> class.
        /// </summary>
        public ExplorerBarContainerControl()
        {
            InitializeComponent();

            SetStyle(System.Windows.Forms.ControlStyles.ContainerControl, true);
            SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, true);
            SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
            SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, true);
            SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExplorerBarContainerControl"/> class.
        /// </summary>
        /// <param name="owner">The owner.</param>
        /// <param name="group">The group.</param>
        internal ExplorerBarContainerControl(ExplorerBar owner,
            ExplorerBarGroup group)
        {
			SetStyle(System.Windows.Forms.ControlStyles.ContainerControl, true);
			SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, true);
			SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
			SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, true);
			SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
            InitializeComponent();
            this.owner = owner;
            this.group = group;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExplorerBarContainerControl"/> class.
        /// </summary>
        /// <param name="owner">The owner.</param>
        /// <param name="item">The item.</param>
        internal ExplorerBarContainerControl(ExplorerBar owner, ExplorerBarItem item)
        {
			SetStyle(System.Windows.Forms.ControlStyles.ContainerControl, true);
			SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, true);
			SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
			SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, true);
			SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
			InitializeComponent();
            this.owner = owner;
            this.item = item;
        }

        /// <summary>
        /// Gets the ExplorerBar.
        /// </summary>
        [Browsable(false)]
        public ExplorerBar ExplorerBar
        {
            get { return owner; }
        }
        
        /// <summary>
        /// Gets the group.
        /// </summary>
        [Browsable(false)]
        public ExplorerBarGroup Group
        {
            get { return item != null ? item.Group : group; }
        }

        /// <summary>
        /// Gets the item.
        /// </summary>
        [Browsable(false)]
        public ExplorerBarItem Item
        {
            get { return item; }
        }

        /// <summary>
        /// Occurs when the component is resized. Used to update the height of an ExplorerBarItem container.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);

            if (allowResize)
            {
                if (group != null && group.groupIsExpanding && group.Visible)
                {
                    if (!owner.UseFlatBorder(group))
                    {
                        group.ContainerHeight = this.Height;
                    }
                    else
                    {
                        // In case we have selection for the left + flat borders, use height + 1.
                        group.ContainerHeight = this.Height + 1;
                    }

                    // Update it in the CollectionControl
                    owner.RefreshLayout();
                }
                else if (item != null && item.Visible &&
                        item.Group != null && item.Group.groupIsExpanding)
                {
                    item.ContainerHeight = this.Height;
                    owner.RefreshLayout();
                }
            }

            Invalidate();
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
        }
        
        internal ExplorerBarFormatStyle GroupFormatStyle
        {
            get
            {
                return _formatStyle;
            }
            set
            {
                _formatStyle = value;
            }
        }

        /// <summary>
        /// Occurs when the component is repainted.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            bool handled = false;

            if (owner != null)
            {
                // Reset
                owner.currentContainer = this;

                if(this.group != null)
                {
                    owner.currentGroup = this.group;
                    owner.currentItem = null;
                }
                else
                {
                    owner.currentGroup = this.item.Group;
                    owner.currentItem = this.item;

                }


                // Revert to the non-themed client area when attempting to paint an item.
                if (group != null)
                {
                    // Events.
                    if (owner.IsOwnerDrawnArea(OwnerDrawnArea.Item))
                    {
                        // Draw the group container background.
                        DrawExplorerBarAreaEventArgs arg = new DrawExplorerBarAreaEventArgs(e.Graphics, owner, ExplorerBarArea.Items, group.ContainerBounds, group);
                        owner.RenderBackgroundSurface(arg);
                        handled = arg.Handled;
                    }

                    if (!handled)
                    {
                        bool isEnabled = owner.Enabled && group.Enabled;

                        if (_formatStyle.BackgroundThemeStyle == BackgroundThemeStyle.None) _formatStyle.BackgroundThemeStyle = owner.BackgroundThemeStyle;

                        // Paint the background of the container.
                        if (!owner.IsThemedArea(ThemedArea.Items) ||
                                _formatStyle.BackgroundThemeStyle == BackgroundThemeStyle.None)
                        {
                            _formatStyle.BackColorAlphaMode = AlphaMode.Opaque;
                            owner.DrawGroupBackground(e.Graphics, group, this.ClientRectangle, this._formatStyle.GetBackgroundBrush(this.ClientRectangle), e.ClipRectangle);
                        }
                        else
                        {
                            owner.DrawControlBackground(e.Graphics, _formatStyle.BackgroundThemeStyle,
                                 this.ClientRectangle, this.ClientRectangle,
                                ExplorerArea.Items, false, false, isEnabled, false);
                        }
                        group.WatermarkImage.RenderImage(e.Graphics, this.ClientRectangle);
                    }
                }
                else if (item != null)
                {
					// Events.
					if (owner.IsOwnerDrawnArea(OwnerDrawnArea.Item))
					{
						DrawExplorerBarAreaEventArgs arg = new DrawExplorerBarAreaEventArgs(e.Graphics, owner, ExplorerBarArea.Items, Item.Bounds, Group);
						owner.RenderBackgroundSurface(arg);
						handled = arg.Handled;
					}

					if (!handled)
					{
                        bool isEnabled = owner.Enabled && item.Enabled && Group.Enabled;

                        Rectangle clientRectangle = new Rectangle(0, 0, Parent.Width, Parent.Height);
              
                        if (_formatStyle.BackgroundThemeStyle == BackgroundThemeStyle.None) _formatStyle.BackgroundThemeStyle = owner.BackgroundThemeStyle;

                        // Paint the background of the container.
                        if (!owner.IsThemedArea(ThemedArea.Items) ||
                                _formatStyle.BackgroundThemeStyle == BackgroundThemeStyle.None)
                        {
                            _formatStyle.BackColorAlphaMode = AlphaMode.Opaque;
                            owner.DrawGroupBackground(e.Graphics, item.Group, clientRectangle, 
                                this._formatStyle.GetBackgroundBrush(clientRectangle), e.ClipRectangle);
                        }
                        else
                        {
                            owner.DrawControlBackground(e.Graphics, _formatStyle.BackgroundThemeStyle,
                                clientRectangle, this.ClientRectangle,
                                ExplorerArea.Items, false, false, isEnabled, false);
                        }
                        item.Group.WatermarkImage.RenderImage(e.Graphics, clientRectangle);
                    }
                }

                if(_formatStyle != null)
                    _formatStyle.AlreadyConfigured = false;

                if (owner.movedItem != null)
                {
                    owner.movedItem.Dispose();
                    owner.movedItem = null;
                }
            }
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (group != null && group.Container)
            {
                group.containerControl = null;
                group.Container = false;
                owner.AddContainer(group);
                owner.Update();
                group = null;
            }

			if (ContainsFocus) PaintHelper.Focus(owner);

            // Fixed : When we go out of the ExplorerBar designer mode, and no ExplorerBarContainerControl
            // was yet missing AND we resize the container before this last instruction, the ExBar crashes 
            // because it try to repaint/resize it
            owner = null;

			if (disposing && components != null)
			{
				components.Dispose();
			}
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			components = new System.ComponentModel.Container();
        }
    }
}
