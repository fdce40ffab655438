using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using Janus.Windows.ExplorerBar.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Represents a control similar to the Outlook Bar
	/// </summary>
	public partial class ExplorerBar : System.Windows.Forms.Control, IExplorerBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
	    /// <summary>
	    /// Paints, in this order, the background (themed or from BackgroundFormatStyle), the
	    /// background image, optionally the border, and then the watermark. Everything is limited
	    /// to the part of rec inside gr. When that intersection is empty nothing is painted, border
	    /// and watermark included.
	    /// </summary>
	    private void DrawBackground(Graphics g,Rectangle gr,Rectangle rec,bool paintBorder)
		{
            // define where the background and border will be drawn
			Rectangle view=Rectangle.Intersect(rec,gr);
			
			Brush brush=null;

			// if the view is null don't do nothing
			if (view.Width==0 || view.Height==0) return;

            // Any exception in this block falls back to a flat BackColor fill of the view.
            try
            {
                // The themed path is used only when the background area is themed and a theme
                // style is chosen. BackgroundFormatStyle is not used then.
                if (this.IsThemedArea(ThemedArea.Background) && this.BackgroundThemeStyle != BackgroundThemeStyle.None)
                {
                    // The themed gradient brush is built on first use from the first three images
                    // of themeImages and shared with the border code below, so themeImages must hold at least three
                    // images.
                    if (this.themeBuilder == null) this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);
                    // just call the function that would call a different method for each "VisualStyle"
                    DrawControlBackground(g, this.BackgroundThemeStyle, this.innerBounds, view, ExplorerArea.Background, false, false, this.Enabled, false);
                }
                else
                {
                    // Whatever brush is held at the end of the method is disposed there, so the
                    // brush returned by Background is owned by this method.
                    brush = this.backgroundFormatStyle.GetBackgroundBrush(this.ClientRectangle);
                    if (brush != null)
                    {
                        g.FillRectangle(brush, view);
                        backgroundFormatStyle.ReleaseBackgroundBrush();
                    }
                }
            } catch
            {
                // if an error occurs use the Back color
                brush = new SolidBrush(this.BackColor);
                g.FillRectangle(brush, view);
            }

            // check if we have to draw a background image
            if (BackgroundImage != null)
            {
                // The image is placed against gr, the whole area, not against view. Partial
                // repaints therefore line up with the rest of the image.
                switch (imageDrawMode)
                {
                    case ImageDrawMode.Centered:
                        DrawCenteredImage(g, BackgroundImage, gr, view);
                        break;
                    case ImageDrawMode.Stretched:
                        DrawStretchedImage(g, BackgroundImage, gr, view);
                        break;
                    case ImageDrawMode.Tiled:
                        DrawTiledImage(g, BackgroundImage, gr, view);
                        break;
                }
            }
            
            // if we have to we
            // draw the borders
			if (paintBorder)
			{
				Rectangle rect=this.ClientRectangle;
                // draw the border
				this.ComputeInnerBounds();
				// A Flat border is always drawn plainly, even when the border area is themed.
				if (!this.IsThemedArea(ThemedArea.Border) || this.BorderStyle == BorderStyle.Flat)
				{
					Color col=backgroundFormatStyle.BackColor;
                              
                    // The rectangle returned by the border drawing is stored in innerBounds. It is used for
                    // the watermark and by EnsureVisible as the visible bounds.
                    this.innerBounds = PaintHelper.DrawBorder(g, col, this.flatBorderColor, ClientRectangle, this.BorderStyle);
				}
				else
				{
					if (this.themeBuilder == null) this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);
					
					// Office2003, set directly or reached through Default with an Office2003
					// VisualStyle, gets a single light border. Other styles get the gradient
					// border, with a light line drawn on the rectangle that call returns.
					if (this.VisualStyleAreas.BorderStyle == VisualStyle.Office2003 ||
						(this.VisualStyleAreas.BorderStyle == VisualStyle.Default && this.VisualStyle == VisualStyle.Office2003))
					{
						this.innerBounds = PaintHelper.DrawBorder(g, SystemPens.ControlLightLight, rect);
					}
					else
					{
						this.innerBounds = PaintHelper.DrawBorder(g,this.themeBuilder.BorderPen ,rect);
						this.innerBounds = PaintHelper.DrawBorder(g, SystemPens.ControlLightLight, this.innerBounds);
					}
				}
			}

            // Painted last so it lies over the background image and the border. When paintBorder
            // is false, innerBounds keeps the value from an earlier call.
            WatermarkImage.RenderImage(g, this.innerBounds);
			
			if (brush!= null)
			{
				brush.Dispose();
				brush = null;
			}
		}

		// internal paintings, paints only portions of the bar
		internal void DrawGroupBackground(Graphics g,ExplorerBarGroup gr,Rectangle vw,Brush back,Rectangle grouprecback)
		{
			// Only the part of the group rectangle inside vw is painted, and nothing when they do
			// not overlap. back may be null, in which case only the image is drawn. The group
			// image is positioned against vw, not against the group rectangle.
			Rectangle view=Rectangle.Intersect(grouprecback,vw);

			if (view.Width<=0 || view.Height<=0) return;

			if (back!=null) g.FillRectangle(back,view);

			if (gr.BackgroundImage != null)
			{
				switch (gr.BackgroundImageDrawMode)
				{
					case ImageDrawMode.Centered:
                        DrawCenteredImage(g, gr.BackgroundImage, vw, view);
						break;
					case ImageDrawMode.Stretched:
						DrawStretchedImage(g, gr.BackgroundImage,vw, view);
						break;
					case ImageDrawMode.Tiled:
                        DrawTiledImage(g, gr.BackgroundImage, vw, view);
						break;
				}
			}
		}
		
		/// <summary>
		/// Tiles start at the top-left corner of imageLocation; the last row and column can extend
		/// past its right and bottom edges. Each tile advances by the image size, so width and
		/// height must be above zero for the loops to end.
		/// </summary>
		void DrawTiledImage(Graphics g, Image image, Rectangle imageLocation,Rectangle view)
		{
			Rectangle rectImages;
			int x=imageLocation.X;
			int y=imageLocation.Y;

			while(y<imageLocation.Bottom) 
			{
				while(x<imageLocation.Right) 
				{
					rectImages=new Rectangle(x,y,image.Width,image.Height);
					g.DrawImage(image,rectImages,0,0,image.Width,image.Height,GraphicsUnit.Pixel);
					x+=image.Width;
				}
                // X returns to the left edge for every new row.
                x=imageLocation.X;
                y+=image.Height;
			}
		}
		
        /// <summary>
        /// Returns or sets the WatermarkImage used on the background of the ExplorerBar
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("Indicates how to draw a watermark image in the background.")]
        public ExplorerBarWatermarkImage WatermarkImage
        {
            get
            {
                // Created on first access, so the property never returns null.
                if (this.watermarkImageStyle == null)
                    this.watermarkImageStyle = new ExplorerBarWatermarkImage(this);
                return this.watermarkImageStyle;
            }
        }

        public bool ShouldSerializeWatermarkImage()
        {
            // A watermark that was never accessed has nothing to save, and this check avoids
            // creating it just to ask.
            if (this.watermarkImageStyle == null)
                return false;

            return this.watermarkImageStyle.ShouldSerialize();
        }

        public void ResetWatermarkImage()
        {
            this.WatermarkImage.Reset();
        }

		void DrawCenteredImage(Graphics g, Image image, Rectangle imageLocation,Rectangle view)
		{
			Rectangle imageRect;
			// The image is centered on imageLocation. An image larger than the area gets a
			// negative offset and is cropped equally on both sides. Example: area width 200 and
			// image width 50 put the image at X + 75.
			int x=imageLocation.X+(imageLocation.Width-image.Width)/2;
			int y=imageLocation.Y+(imageLocation.Height-image.Height)/2;

			imageRect=new Rectangle(x,y,image.Width,image.Height);
			g.DrawImage(image,imageRect,0,0,image.Width,image.Height,GraphicsUnit.Pixel);
		}
		
		void DrawStretchedImage(Graphics g, Image image, Rectangle imageLocation,Rectangle view)
		{
			// The whole image is scaled to imageLocation, without keeping its aspect ratio.
			g.DrawImage(image,imageLocation,0,0,image.Width,image.Height,GraphicsUnit.Pixel);
		}	

		/// <summary>
		/// Returns or sets the image size of the groups and of their items
		/// </summary>
        [Description("Determines the size that images will have when drawing a group or an item.")]
		[Localizable(true)]
		public Size ImageSize
		{
			get{return this.imageSize;}
			set
			{
				if (this.imageSize!=value)
				{
					this.imageSize=value;
					RefreshLayout();
				}
			}
		}
		
		/// <summary>
		/// Indicates is has to serialize the ImageSize provperty
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeImageSize()
		{
			// Size.Empty is the default. ResetImageSize restores it through the setter, so the
			// layout is reset only when the size actually changes.
			return !this.imageSize.Equals(Size.Empty);
		}
		
		/// <summary>
		/// Resets the size of the image
		/// </summary>
		public void ResetImageSize()
		{
			ImageSize=Size.Empty;
		}

        /// <summary>
        /// Returns or sets the collection of images associated to the groups
        /// </summary>
        /// <remarks>
        /// To associate an image with a group or an item set its ImageIndex proprety to the index of the 
        /// image in the ImageList
        /// </remarks>
        [Description("The ImageList that contains the Image objects used by the ExplorerBarGroup and ExplorerBarItem objects.")]
        [DefaultValue(null)]
        public ImageList ImageList
        {
            get { return this.imageList; }
            set
            {
                if (this.imageList != value) this.imageList = value;
            }
        }
        ExplorerBar IExplorerBarOwner.ExplorerBar
        {
            get { return this; }
        }
        /// <summary>
        /// Returns the ExplorerBarFormatStyle object that was used to draw the control back color and background image
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("The ExplorerBarFormatStyle object used to draw background of the ExplorerBar control.")]
        public ExplorerBarFormatStyle BackgroundFormatStyle
        {
            get
            {
                return this.backgroundFormatStyle;
            }
        }
        /// <summary>
        /// Indicates whether to serialize the BackgroundFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeBackgroundFormatStyle()
        {
            return (this.backgroundFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the back color of the control to the default value
        /// </summary>
        public void ResetBackgroundFormatStyle()
        {
            // Layout is reset only when the style held non-default values.
            if (this.backgroundFormatStyle.ShouldSerialize())
            {
                this.backgroundFormatStyle.Reset();
                RefreshLayout();
            }
        }

        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the groups' header
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("The ExplorerBarFormatStyle object used to draw the groups' header in the ExplorerBar control.")]
        public ExplorerBarFormatStyle GroupsFormatStyle
        {
            get
            {
                return this.groupsFormatStyle;
            }
        }
        /// <summary>
        /// Indicates whether to serialize the GroupsFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeGroupsFormatStyle()
        {
            return (this.groupsFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the format styles used to draw the groups to the default vales
        /// </summary>
        public void ResetGroupsFormatStyle()
        {
            if (this.groupsFormatStyle.ShouldSerialize())
            {
                this.groupsFormatStyle.Reset();
                RefreshLayout();
            }
        }

        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the header of the ExplorerBarGroup marked as special
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the header of the ExplorerBarGroup marked as special in the ExplorerBar control.")]
        public ExplorerBarFormatStyle SpecialGroupsFormatStyle
        {
            get
            {
                return this.specialGroupsFormatStyle;
            }
        }
        /// <summary>
        /// Indicates whether to serialize the SpecialGroupsFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeSpecialGroupsFormatStyle()
        {
            return (this.specialGroupsFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the SpecialGroupsFormatStyle to the default values
        /// </summary>
        public void ResetSpecialGroupsFormatStyle()
        {
            if (this.specialGroupsFormatStyle.ShouldSerialize())
            {
                this.specialGroupsFormatStyle.Reset();
                RefreshLayout();
            }
        }

        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw items
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the items in the ExplorerBar control.")]
        public ExplorerBarFormatStyle ItemsFormatStyle
        {
            get
            {
                return this.itemsFormatStyle;
            }
        }
        /// <summary>
        /// Indicates whether to serialize the ItemsFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeItemsFormatStyle()
        {
            return (this.itemsFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the itemsFormatStyle to the default values
        /// </summary>
        public void ResetItemsFormatStyle()
        {
            if (this.itemsFormatStyle.ShouldSerialize())
            {
                this.itemsFormatStyle.Reset();
                // Items use a Blend of 0.55 after a reset. It is assigned after Reset() so that
                // Reset cannot replace it.
                this.itemsFormatStyle.Blend = 0.55f;
                RefreshLayout();
            }
        }

        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the selected item
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the selected item in the ExplorerBar control.")]
        public ExplorerBarFormatStyle SelectedItemFormatStyle
        {
            get
            {
                return this.selectedItemFormatStyle;
            }
        }
        /// <summary>
        /// Indicates whether to serialize the SelectedItemFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeSelectedtemFormatStyle()
        {
            return (this.selectedItemFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the selecteItemFormatStyle to the default values
        /// </summary>
        public void ResetSelectedItemFormatStyle()
        {
            this.selectedItemFormatStyle.Reset();
        }
        private ExplorerBarItem CurrentItem
        {
            get { return this.currentItem; }
            set
            {
                this.currentItem = value;
                if (value != null)
                    this.Invalidate(value.Bounds);
            }
        }
        private ExplorerBarGroup CurrentGroup
        {
            get { return this.currentGroup; }
            set
            {
                this.currentGroup = value;
                // One extra pixel on each side of the header is repainted as well.
                if (value != null)
                    this.Invalidate(Rectangle.Inflate(value.HeaderBounds, 1, 1));
            }
        }
        /// <summary>
        /// Indicates is a key sequence contains an access mnemonic
        /// </summary>
        [DefaultValue(true)]
        public bool UseMnemonic
        {
            get { return this.useMnemonic; }
            set
            {
                if (this.useMnemonic != value)
                {
                    this.useMnemonic = value;
                    RefreshLayout();
                }
            }
        }
        /// <summary>
        /// Returns or sets the selected item
        /// </summary>
        /// <remarks>
        /// If the property KeepSelection is true, the selected item will still appear selected
        /// even selectedItem the user clicks on a different item
        /// An item is selected by setting this property.
        /// </remarks>
        [DefaultValue(null)]
        [Browsable(false)]
        public ExplorerBarItem SelectedItem
        {
            get { return this.selectedItem; }
            set
            {
                // The old item is cleared before the new one is flagged, so this property leaves
                // at most one item with _Selected set. The whole control is repainted because the
                // two items can be far apart.
                if (this.selectedItem != value)
                {
                    if (this.selectedItem != null)
                        this.selectedItem.isSelected = false;
                    this.selectedItem = value;
                    if (this.selectedItem != null)
                        this.selectedItem.isSelected = true;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Indicates if the ExplorerBarItem appears selected when the user clicks on it.
        /// </summary>
        /// <remarks>
        /// To manually select an item set the SelectedItem property of the control to that item.
        /// </remarks>
        [DefaultValue(false)]
        [Description("Indicates if the ExplorerBarItem appears selected when the user clicks on it.")]
        public bool KeepSelection
        {
            get { return this.keepSelection; }
            set
            {
                if (this.keepSelection != value)
                {
                    this.keepSelection = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Indicates whether to serialize the HoverItemsFormatStyle property
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeHoverItemFormatStyle()
        {
            return (this.hoverItemFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Resets the HoveritemsFormatStyle to the default values
        /// </summary>
        public void ResetHoverItemFormatStyle()
        {
            this.hoverItemFormatStyle.Reset();
        }
        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the items when the mouse is over them
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the items in the ExplorerBar control when the mouse is over them.")]
        public ExplorerBarFormatStyle HoverItemFormatStyle
        {
            get
            {
                return this.hoverItemFormatStyle;
            }
        }

        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the groups' header when the mouse is over them
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the groups' header in the ExplorerBar control when the mouse is over them.")]
        public ExplorerBarFormatStyle HoverGroupFormatStyle
        {
            get
            {
                return this.hoverGroupFormatStyle;
            }
        }

        public void ResetHoverGroupFormatStyle()
        {
            this.hoverGroupFormatStyle.Reset();
        }
        public bool ShouldSerializeHoverGroupFormatStyle()
        {
            return (this.hoverGroupFormatStyle.ShouldSerialize());
        }
        /// <summary>
        /// Returns the ExplorerBarFormatStyle object used to draw the header of special groups when the mouse is over them
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("Returns the ExplorerBarFormatStyle object used to draw the header of ExplorerBarGroup marked as special when the mouse is over them.")]
        public ExplorerBarFormatStyle HoverSpecialGroupFormatStyle
        {
            get
            {
                return this.hoverSpecialGroupFormatStyle;
            }
        }
        public void ResetHoverSpecialGroupFormatStyle()
        {
            this.hoverSpecialGroupFormatStyle.Reset();
        }
        public bool ShouldSerializeHoverSpecialGroupFormatStyle()
        {
            return (this.hoverSpecialGroupFormatStyle.ShouldSerialize());
        }

        /// <summary>
        /// Returns or sets the space between columns
        /// </summary>
        [Description("The space, in pixels, between columns of groups.")]
        [DefaultValue(10)]
        public int ColumnSeparation
        {
            get { return this.columnSeparation; }
            set
            {
                if (this.columnSeparation != value)
                {
                    this.columnSeparation = value;
                    // Relayout is skipped unless this.columns is above 1.
                    if (this.columns > 1)
                        RefreshLayout();
                }
            }
        }
        /// <summary>
        /// Returns or sets the vertical space between groups
        /// </summary>
        [DefaultValue(10)]
        [Description("The vertical space, in pixels, between groups.")]
        public int GroupSeparation
        {
            get { return this.groupSeparation; }
            set
            {
                if (this.groupSeparation != value)
                {
                    this.groupSeparation = value;
                    RefreshLayout();
                }
            }
        }
        /// <summary>
        /// Returns or sets the left margin for the control
        /// </summary>
        [Description("The left margin for the ExplorerBar control.")]
        [DefaultValue(6)]
        public int LeftMargin
        {
            get { return this.leftMargin; }
            set
            {
                if (this.leftMargin != value)
                {
                    this.leftMargin = value;
                    RefreshLayout();
                }
            }
        }
        /// <summary>
        /// Returns or sets the right margin for the control
        /// </summary>
        [Description("The left right for the ExplorerBar control.")]
        [DefaultValue(6)]
        public int RightMargin
        {
            get { return this.rightMargin; }
            set
            {
                if (this.rightMargin != value)
                {
                    this.rightMargin = value;
                    RefreshLayout();
                }
            }
        }
        /// <summary>
        /// Returns or sets the top margin for the control
        /// </summary>
        [Description("The top margin for the ExplorerBar control.")]
        [DefaultValue(6)]
        public int TopMargin
        {
            get { return this.topMargin; }
            set
            {
                if (this.topMargin != value)
                {
                    this.topMargin = value;
                    RefreshLayout();
                }
            }
        }
        #region scrollupdown
        /// <summary>
        /// Handles OnMouseDown from the scroller
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Scroller_OnMouseDown(object sender, MouseEventArgs e)
        {
            // The scroller's event coordinates are relative to the scroller. The cursor position
            // is therefore converted to this control's client coordinates, and the event is raised
            // here as if it happened on the bar. Button, click count and delta are kept.
            Point p = Cursor.Position;
            p = this.PointToClient(p);
            MouseEventArgs ev = new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
            this.OnMouseDown(ev);
        }
        /// <summary>
        /// Handles OnMouseUp from the scroller
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Scroller_OnMouseUp(object sender, MouseEventArgs e)
        {
            Point p = Cursor.Position;
            p=this.PointToClient(p);
            MouseEventArgs ev = new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
            this.OnMouseUp(ev);
        }
        /// <summary>
        /// Handles OnMouseMove from the scroller
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Scroller_OnMouseMove(object sender, MouseEventArgs e)
        {
            Point p = Cursor.Position;
            p=this.PointToClient(p);
            MouseEventArgs ev = new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
            this.OnMouseMove(ev);
        }
        /// <summary>
        /// Handles VisibleChanged from the scroll bar 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Scroller_OnVisibleChanged(object sender, EventArgs e)
        {
            // Groups are narrowed by the scroller width when the scroller is visible and widened
            // when it is hidden. Under right-to-left they are also moved right by that width,
            // leaving room for the scroller on the left. The change is applied to the current
            // bounds, so it has to run exactly once per visibility change.
            int dif = 0;
            int dif1 = 0;
            if (scrollBar.Visible)
            {
                dif -= this.scrollBar.Width;
            }
            else dif += scrollBar.Width;

            if (this.RightToLeft == RightToLeft.Yes)
                if (scrollBar.Visible) dif1 += this.scrollBar.Width;
                else dif1 -= this.scrollBar.Width;

            foreach (ExplorerBarGroup gr in this.groups)
            {
                if (gr.Visible)
                {
                    Rectangle r = gr.HeaderBounds;
                    r.Width += dif;
                    // add x difference
                    r.X += dif1;
                    gr.HeaderRectangle = r;

                    foreach (ExplorerBarItem it in gr.Items)
                    {
                        if (gr.Expanded && it.Visible)
                        {
                            r = it.Bounds;
                            r.Width += dif;
                            r.X += dif1;
                            it.BoundsInternal = r;
                        }
                    }
                    r = gr.ContainerBounds;
                    r.Width += dif;
                    r.X += dif1;
                    gr.ContainerBounds = r;
                }
            }
            this.Invalidate(true);
        }
        /// <summary>
        /// Ensures the group is visible
        /// </summary>
        /// <param name="group"></param>
        /// <remarks>
        /// This method is useful when you have a lot of groups in your InlookBar and you want to show a specific group
        /// this method is also called by the EnsureVisible method with an item as its parameter()
        /// </remarks>
        public void EnsureVisible(ExplorerBarGroup group)
        {
            // Update() processes pending paint messages before any bounds are read.
            if (!this.itemsMeasured) this.Update();

            // The bottom check uses HeaderFullBounds; when that is empty the header bounds are
            // used instead.
            Rectangle rec = group.ContainerBounds;
            if (rec.IsEmpty) rec = group.HeaderBounds;

            // Counts how many 8-pixel scroller steps bring the header top down to innerBounds.Top. Example:
            // header Y -20 and top 2 go -20, -12, -4, 4, so three steps and scrollPosition drops by 3.
            // ResetLayout then places everything from the new scrollPosition.
            if (group.HeaderBounds.Top < innerBounds.Top && scrollPosition > 0)
            {
                int t = group.HeaderBounds.Y;
                int offs = scrollPosition;
                while (t < innerBounds.Top || scrollPosition == 0)
                {
                    t += 8;
                    offs--;
                }
                scrollPosition = offs;
                this.RefreshLayout();
            }
            else if (rec.Bottom > innerBounds.Bottom)
            {
                // Same counting in the other direction. A bottom of 300 against a visible bottom
                // of 280 goes 300, 292, 284, 276, so scrollPosition grows by 3.
                int bt = rec.Bottom;
                int offs = scrollPosition;
                while (bt > innerBounds.Bottom && offs < scrollBar.Maximum)
                {
                    bt -= 8;
                    offs++;
                }
                scrollPosition = offs;
                this.RefreshLayout();
            }
        }
        /// <summary>
        /// Ensures that an item is visible
        /// </summary>
        /// <param name="item"></param>
        /// <remarks>
        /// This method is useful when you have a lot of groups with a  lot of items in your InlookBar and 
        /// you want to show a specific item. If the item exists you need only to set its Ensure visible property to true
        /// </remarks>
        public void EnsureVisible(ExplorerBarItem item)
        {
            if (!this.itemsMeasured) this.Update();
            // A collapsed group is expanded first and painted at once, so the item has bounds to
            // measure before scrolling.
            if (item.Group != null)
                if (!item.Group.Expanded)
                {
                    item.Group.Expanded = true;
                    Update();
                }
            // Same 8-pixel step counting as for groups, using the item's own bounds.
            if (item.Bounds.Y < innerBounds.Top && scrollPosition > 0)
            {
                int t = item.Bounds.Y;
                int offs = scrollPosition;
                while (t < innerBounds.Top || scrollPosition == 0)
                {
                    t += 8;
                    offs--;
                }
                scrollPosition = offs;
                this.RefreshLayout();
            }
            else if (item.Bounds.Bottom > innerBounds.Bottom)
            {
                int bt = item.Bounds.Bottom;
                int offs = scrollPosition;
                while (bt > innerBounds.Bottom && offs < scrollBar.Maximum)
                {
                    bt -= 8;
                    offs++;
                }
                scrollPosition = offs;
                this.RefreshLayout();
            }
        }
        /// <summary>
        /// scrolls the groups up or down
        /// </summary>
        /// <param name="dif"></param>
        /// <remarks>
        /// This method is called when the user turns the mouse wheel.
        /// </remarks>
        private void Scroll(int dif)
        {
            if (this.Created)
                if (this.ClientRectangle.Width > 0)
                    if (this.ClientRectangle.Height > 0)
                    {
                        // Only the sign of dif is used, so a multi-notch roll still moves the
                        // scroller by a single step. A negative value (wheel toward the user)
                        // increases Value.
                        if (dif < 0)
                        {
                            if (scrollBar.Visible)
                                scrollBar.Value += 1;
                        }
                        else if (dif > 0)
                        {
                            if (this.scrollBar.Visible)
                                scrollBar.Value -= 1;
                        }
                    }
        }
        /// <summary>
        /// overrides WndProc to capture Mosuewheel events
        /// </summary>
        /// <param name="msg"></param>
        protected override void WndProc(ref Message msg)
        {
            // Wheel messages are handled here and never reach base.WndProc, so the MouseWheel
            // event is not raised for this control.
            if (msg.Msg == 522) //WM_MOUSEWHEEL
            {
                // WM_MOUSEWHEEL keeps the signed wheel delta in the high word of WParam. Dividing
                // by 65536 extracts it, and dividing by 120 turns it into notches. One notch away
                // from the user gives 0x00780000 = 7864320, /65536 = 120, /120 = 1. A delta below
                // 120 gives 0 and scrolls nothing.
                int t = (int)msg.WParam / 65536 / 120;
                this.Scroll(t);
            }
            else
            {
                base.WndProc(ref msg);
            }
        }
        #endregion
        /// <summary>
        /// Handles OnScroll event from the scroller
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void panel_Scroll(object sender, EventArgs e)
        {
            // Each scroller unit is 8 pixels, the same step EnsureVisible counts in. The
            // difference is taken before scrollPosition is overwritten, because scrollPosition holds the offset already
            // applied to the bounds. Example: scrollPosition 3 and Value 5 give -16, so every header and item
            // moves up 16 pixels.
            int difference = (scrollPosition-scrollBar.Value)*8;
            scrollPosition = scrollBar.Value;

            Rectangle r;
            // Bounds are shifted in place instead of through a full relayout. Items of collapsed
            // groups are left as they are.
            foreach (ExplorerBarGroup gr in this.groups)
            {
                if (gr.Visible)
                {
                    r = gr.HeaderBounds;
                    r.Y += difference;
                    gr.HeaderRectangle = r;

                    foreach (ExplorerBarItem it in gr.Items)
                    {
                        if (gr.Expanded && it.Visible)
                        {
                            r = it.Bounds;
                            r.Y += difference;
                            it.BoundsInternal = r;
                        }
                    }
                    r = gr.ContainerBounds;
                    r.Y += difference;
                    gr.ContainerBounds = r;
                }
            }
            this.Invalidate(true);
        }

        internal void DrawGroupTopularea(Graphics g, Janus.Windows.ExplorerBar.ExplorerBarGroup gr)
        {
            g.FillRectangle(SystemBrushes.Control, gr.ContainerBounds);
        }

		/// <summary>
		/// Handles the focus the in/out for a specific item
		/// </summary>
		/// <param name="item"></param>
		internal void AddContainer(ExplorerBarItem item)
		{
			// An item no longer marked Container loses its container control, which is disposed.
			// Nothing else is done.
			if (item.Container==false) 
			{
				if (item.ContainerControl!=null)
				{
					item.ContainerControl.Dispose();
					item.ContainerControl=null;
				}
				return;
			}
			if (item.ContainerControl==null)
			{
				ExplorerBarContainerControl cc=new ExplorerBarContainerControl(this,item); 
				item.ContainerControl=cc;
				// The new control starts with empty bounds. inside is cleared while Bounds is set
				// and restored afterwards.
				cc.allowResize=false;
				cc.Bounds = Rectangle.Empty;
				cc.allowResize=true;
                // Adding the control to the component container means it is disposed along with
                // that container's other components.
                if (this.Container != null)
                {
                    this.Container.Add(cc);
                }
                this.Controls.Add(cc);
			}
			else
			{
                // An existing control gets its item and owner bar only if no item has been
                // recorded yet.
                if (item.ContainerControl.item == null)
				{
					item.ContainerControl.item=item; 
                    item.ContainerControl.owner = this;
				}
			}
		}
        /// <summary>
        /// Handles the OnLostFocus event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ContainerControl_OnLostFocus(object sender, EventArgs e)
        {
            // When focus leaves an embedded container, its item or group becomes the focused
            // element of the bar again.
            ExplorerBarContainerControl cc = sender as ExplorerBarContainerControl;
            if (cc.Item != null)
            {
                SetActiveItem(cc.Item);
            }
            else if (cc.Group != null)
            {
                SetActiveGroup(cc.Group);
            }
            this.showFocusCues = true;
        }
        /// <summary>
        /// Handles the OnGotFocus event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ContainerControl_OnGotFocus(object sender, EventArgs e)
        {
            ExplorerBarContainerControl cc = sender as ExplorerBarContainerControl;
            if (cc.Item != null)
            {
                // activeItem is cleared only when the container that received focus belongs to
                // it.
                if (cc.Item == this.activeItem)
                {
                    SetActiveItem(null);
                }
            }
            else if (cc.Group != null)
            {
                if (activeGroup == cc.group)
                {
                    SetActiveGroup(null);
                }
            }
        }
        /// <summary>
        /// Handles the focus the in/out for a specific group
        /// </summary>
        /// <param name="group"></param>
        internal void AddContainer(ExplorerBarGroup group)
        {
            if (group.Container == false)
            {
                if (group.ContainerControl != null)
                {
                    group.ContainerControl.Dispose();
                    group.ContainerControl = null;
                }
            }
            else if (group.ContainerControl == null)
            {
                ExplorerBarContainerControl cc = new ExplorerBarContainerControl(this, group);
                group.ContainerControl = cc;
                cc.allowResize = false;
                cc.Bounds = Rectangle.Empty;
                cc.allowResize = true;
                if (this.Container != null)
                {
                    this.Container.Add(cc);
                }
                this.Controls.Add(cc);
            }
            else
            {
                if (group.ContainerControl.group == null)
                {
                    group.ContainerControl.group = group;
                    group.ContainerControl.owner = this;
                }
            }
            // Unlike the item overload, every path ends with a relayout, removal included.
            RefreshLayout();
        }

        /// <summary>
        /// This functins it is used to select the previous item of a exlapolerbar when using the arrow keys
        /// </summary>
        /// <param name="includeGroups">If the group have to be included or not </param>
        /// <returns></returns>
        private bool OnBacktab(bool includeGroups)
        {
            // Moves backward in this order: earlier items in the same group, then that group's
            // header, then each earlier visible, enabled group (its last focusable item if
            // expanded, otherwise its header). With includeGroups the search wraps from the last
            // group down to the current one. An item qualifies if it is of type Item or has a
            // container, and is enabled and visible.
            this.showFocusCues = true;
            int itemindex = -1;
            ExplorerBarGroup groupindex = null;
            if (this.activeItem != null)
            {
                // The embedded container first gets the chance to move focus backward among its
                // own controls. If it does, the bar focus is left unchanged.
                if (activeItem.ContainerControl != null)
                {
                    Control back = GetActiveControl(Form.ActiveControl);
                    if (activeItem.ContainerControl.SelectNextControl(back, false, true, true, false))
                        return true;
                }
                groupindex = activeItem.Group;
                // When a header is focused, itemindex stays -1. No items of that group are tried,
                // and the search goes straight to earlier groups.
                itemindex = activeItem.Index - 1;
            }
            else if (this.activeGroup != null)
            {
                groupindex = this.activeGroup;

                if (activeGroup.ContainerControl != null)
                {
                    Control old = GetActiveControl(Form.ActiveControl);
                    if(activeGroup.ContainerControl.SelectNextControl( old,false, true, true, false))
                        return true;
                }
            }
            else
                return false;

            if (groupindex != null)
            {
                if (groupindex.Expanded == true)
                {
                    for (int i = itemindex; i >= 0; i--)
                    {
                        ExplorerBarItem it = groupindex.Items[i];
                        if (it.ItemType == ItemType.LinkButton || it.Container)
                        {
                            if (it.Enabled && it.Visible)
                            {
                                SetActiveItem(it);
                                return true;
                            }
                        }
                    }
                    // The group header is taken only when focus was on one of its items.
                    if (activeGroup == null)
                    {
                        SetActiveGroup(groupindex);
                        this.Focus();
                        return true;
                    }
                }
                for (int i = groupindex.Index - 1; i >= 0; i--)
                {
                    ExplorerBarGroup gr = this.Groups[i];
                    if (gr.Visible && gr.Enabled)
                    {
                        if (gr.Expanded)
                        {
                            for (int il = gr.Items.Count - 1; il >= 0; il--)
                            {
                                ExplorerBarItem it = gr.Items[il];
                                if (it.Container || it.ItemType == ItemType.LinkButton)
                                {
                                    if (it.Enabled && it.Visible)
                                    {
                                        SetActiveItem(it);
                                        return true;
                                    }
                                }
                            }
                        }
                        SetActiveGroup(gr);
                        this.Focus();
                        return true;
                    }
                }
                if (includeGroups)
                {
                    for (int i = Groups.Count - 1; i >= groupindex.Index; i--)
                    {
                        ExplorerBarGroup gr = this.Groups[i];
                        if (gr.Visible && gr.Enabled)
                        {
                            if (gr.Expanded)
                            {
                                for (int il = gr.Items.Count - 1; il >= 0; il--)
                                {
                                    ExplorerBarItem it = gr.Items[il];
                                    if (it.Container || it.ItemType == ItemType.LinkButton)
                                    {
                                        if (it.Enabled && it.Visible)
                                        {
                                            SetActiveItem(it);
                                            return true;
                                        }
                                    }
                                }
                            }
                            SetActiveGroup(gr);
                            this.Focus();
                            return true;
                        }
                    }
                }
            }
            return false;
        }
        /// <summary>
        /// This functins it is used to select the next item of a exlapolerbar when using the arrow keys
        /// </summary>
        /// <param name="includeGroups">If the group have to be included or not </param>
        /// <returns></returns>
        private bool OnTab(bool includeGroups)
        {
            // Moves forward in this order: later items in the same group (all items when the
            // header is focused, since itemindex starts at 0), then the header of the next
            // visible, enabled group. With includeGroups the search wraps to the first such group
            // before the current one.
            int itemindex = 0;
            ExplorerBarGroup groupindex = null;
            this.showFocusCues = true;
            if (this.activeItem != null)
            {
                if (activeItem.ContainerControl != null)
                {
                    Control old = GetActiveControl(Form.ActiveControl);
                    // Returns true when the embedded container moved focus among its own controls.
                    if (activeItem.ContainerControl.SelectNextControl(old, true, true, true, false))
                        return true;
                }
                groupindex = activeItem.Group;
                itemindex = activeItem.Index + 1;
            }
            else if (this.activeGroup != null)
            {
                groupindex = this.activeGroup;
                if (activeGroup.ContainerControl != null)
                {
                    Control old = GetActiveControl(Form.ActiveControl);
                    if (activeGroup.ContainerControl.SelectNextControl(old, true, true, true, false)) return true;
                }
            }
            else
                return false;

            if (groupindex != null)
            {
                if (groupindex.Expanded == true)
                {
                    for (int i = itemindex; i < groupindex.Items.Count; i++)
                    {
                        ExplorerBarItem it = groupindex.Items[i];
                        if (it.Container || it.ItemType == ItemType.LinkButton)
                        {
                            if (it.Enabled && it.Visible)
                            {
                                SetActiveItem(it);
                                return true;
                            }
                        }
                    }
                }
                // Only the next group's header is taken, never its items; they are reached from
                // the header on the next press.
                for (int i = groupindex.Index + 1; i < Groups.Count; i++)
                {
                    ExplorerBarGroup gr = this.Groups[i];
                    if (gr.Visible && gr.Enabled)
                    {
                        SetActiveGroup(gr);
                        this.Focus();
                        return true;
                    }
                }
                if (includeGroups)
                {
                    for (int i = 0; i < groupindex.Index; i++)
                    {
                        ExplorerBarGroup gr = this.Groups[i];
                        if (gr.Visible && gr.Enabled)
                        {
                            SetActiveGroup(gr);
                            this.Focus();
                            return true;
                        }
                    }
                }
            }
            return false;
        }
        /// <summary>
        /// Overrides the IsInputKey
        /// </summary>
        /// <param name="keyData"></param>
        /// <returns></returns>
        protected override bool IsInputKey(System.Windows.Forms.Keys keyData)
        {
            // While a group header is focused, the arrow keys are not input keys. They reach
            // ProcessDialogKey, where Up and Down move focus.
            if (this.activeGroup != null)
            {
                switch (keyData)
                {
                    // for all the arrow keys makes false so that the message will go throught the message loop
                    case Keys.Left:
                    case Keys.Up:
                    case Keys.Right:
                    case Keys.Down:
                        return false;
                }
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            // PageUp and PageDown move by LargeChange. Enter and Space raise ItemClick for a
            // focused item, and toggle a focused group only when it is expandable, enabled and
            // shows its caption.
            switch (e.KeyData)
            {
                case Keys.PageUp:
                    if (this.scrollBar != null)
                        if (this.scrollBar.Visible)
                            this.scrollBar.Value -= this.scrollBar.LargeChange;
                    break;
                case Keys.PageDown:
                    if (this.scrollBar != null)
                        if (this.scrollBar.Visible)
                            this.scrollBar.Value += this.scrollBar.LargeChange;
                    break;
                case Keys.Enter:
                case Keys.Space:
                    if (this.activeItem != null)
                    {
                        ItemEventArgs ee = new ItemEventArgs(this.activeItem);
                        this.OnItemClick(ee);
                    }
                    if (this.activeGroup != null)
                    {
                        if (activeGroup.Expandable && activeGroup.Enabled &&
                            activeGroup.ShowGroupCaption)
                        {
                            activeGroup.Expanded = !activeGroup.Expanded;
                        }
                    }
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Get active control recursively
        /// </summary>
        /// <param name="current">The current control</param>
        /// <returns></returns>
        private Control GetActiveControl(Control current)
        {
            Control ret = current;
            // Descends nested container controls to the innermost active one. It stops at the
            // first container with no active control, and returns current itself when current has
            // none.
            while (ret is IContainerControl)
            {
                if (((IContainerControl)ret).ActiveControl == null)break;
                ret = ((IContainerControl)ret).ActiveControl;
            }
            return ret;
        }
        /// <summary>
        /// Overriden protected ProcessDialogKey: Navigate between explorerbar items using ArrowKeys as well as Tab key
        /// </summary>
        /// <param name="keyData"></param>
        /// <returns></returns>
        protected override bool ProcessDialogKey(System.Windows.Forms.Keys keyData)
        {
            // ContainsFocus is also true when focus is inside an embedded container control.
            if (base.ContainsFocus)
            {
                switch (keyData)
                {
                    // Tab and Shift+Tab do not wrap, so at either end focus leaves the bar through
                    // base processing. Up and Down wrap around the groups.
                    case Keys.Tab | Keys.Shift:
                        if (this.OnBacktab(false))
                            return true;
                        break;
                    case Keys.Tab:
                        if (this.OnTab(false))
                            return true;
                        break;
                    case Keys.Up:
                        if (this.OnBacktab(true))
                            return true;
                        break;
                    case Keys.Down:
                        if (this.OnTab(true))
                            return true;
                        break;
                    case Keys.Enter:
                    case Keys.Space:
                        // The header is toggled here only when the bar itself has focus and no
                        // item is focused.
                        if (this.activeGroup != null &&
                            this.activeItem == null &&
                            this.Focused)
                        {
                            activeGroup.Expanded = !activeGroup.Expanded;
                            return true;
                        }
                        break;
                }
            }
            return base.ProcessDialogKey(keyData);
        }
	}
}
