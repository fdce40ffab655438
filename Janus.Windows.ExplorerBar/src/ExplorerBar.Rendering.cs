/*
 * Renders an explorer bar: animates a group's content sliding open or shut, chooses item images,
 * stacks format styles, and paints items, headers and backgrounds either with plain brushes or
 * through themeBuilder. AnimateChangeGroup draws the header, paints the content into an offscreen
 * bitmap, and copies it shifted 15 pixels per frame onto a second bitmap. ElapsedTime paces the
 * frames, and each finished frame is blitted to the control. GetRenderStyle, the GetBackground*
 * and GetFore* helpers and DrawSurfaceArea all layer CreateDefaultAppearance() with control, group
 * and item styles in the same order. Several paths create themeBuilder on first use from the first
 * three images of themeImages.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Text;
using Janus.Windows.ExplorerBar.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
namespace Janus.Windows.ExplorerBar
{	
	public partial class ExplorerBar: Control,ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		/// <summary>
		/// Runs the expand or collapse animation synchronously on the calling thread, spinning in a
		/// loop until the last frame is drawn. The collapse path runs when group.Expanded is false:
		/// it slides the content up and then shrinks innerBounds and remeasures. The expand path
		/// measures first, so the new layout exists, then slides the content down into place. In
		/// both paths the frames are composed in imgComplete and copied through gb.
		/// </summary>
		private void AnimateChangeGroup(ExplorerBarGroup group)
		{
			// ElapsedTime lowers animationDelay by 5 after every frame, so it is reset to 50 here
			// and each animation starts at the slow pace again.
			animationDelay = 50;
			// Stays true for the whole animation. Both branches clear it before the final relayout
			// and repaint.
			animating = true;
			// t1 holds the tick count of the last frame that fired. ElapsedTime measures the wait
			// from it, and each frame resets it.
			long t1 = DateTime.Now.Ticks;
			ExplorerBarFormatStyle style = CreateDefaultAppearance();
			InitColors();
			Bitmap imgGroup=null;
			bool muestrc = false;
			Rectangle clientRectangle;
			// With several columns only the group's own column below its header is repainted. With
			// one column the full innerBounds width is used. The height runs from the header
			// bottom to innerBounds.Bottom plus the content height, so shifted content is never
			// cut off early.
			if (columns != 1)
				clientRectangle = new Rectangle( group.HeaderBounds.Left, group.HeaderBounds.Bottom, group.HeaderBounds.Width, innerBounds.Bottom + group.ContainerBounds.Height );
			else
				clientRectangle = new Rectangle( innerBounds.Left, group.HeaderBounds.Bottom, innerBounds.Width, innerBounds.Bottom + group.ContainerBounds.Height );

			// Later set as the clip of gtb and gImgComplete, so frames never overwrite the header
			// that was just drawn above it.
			Region clientRegion = new Region( clientRectangle );
			Graphics gImage=null;
			Graphics gImgComplete=null;
			Bitmap imgComplete = null;
			Rectangle actualTotalRect = innerBounds;
            Brush bg = null;
			// Two screen Graphics are used: gtb draws the header and is passed to MeasureGroups,
			// while gb, clipped below, only receives finished frames.
			Graphics gtb = this.CreateGraphics();
			Graphics gb = this.CreateGraphics();
			// Frames painted through gb stay inside innerBounds.
			gb.Clip = new Region( innerBounds);
			
			EmptyCache();
			bool shouldStop = true;
			// dlargo counts the pixels moved so far. A loop ends on the frame where dlargo + 15
			// reaches the content height.
			int dlargo = 0;
            // themeBuilder is built lazily from the first three images of themeImages, so themeImages must hold at least three
            // images whenever enableWindowsThemes is set or the background is themed.
            if (this.enableWindowsThemes && this.themeBuilder == null)
            {
                this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);
            }
			ExplorerBarFormatStyle fs;
			ExplorerBarFormatStyle hfs;
			// Header style layering: CreateDefaultAppearance(), then the special or normal group style, then the
			// focus header style on top.
			if (group.SpecialGroup)
			{
				fs = style.Merge(this.specialGroupsFormatStyle);
				hfs = fs.Merge(this.hoverSpecialGroupFormatStyle);
			}
			else
			{
				fs = style.Merge(this.groupsFormatStyle);
				hfs = fs.Merge(this.hoverGroupFormatStyle);
			}
			if (this.IsThemedArea(ThemedArea.Background) && this.themeBuilder == null)
				this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);
			if(!group.Expanded)
			{
				// _collapsed is set while the header is drawn and the frames run. It is cleared on
				// the last frame, after the loop and on the early return.
				group._collapsed = true;
				// The header is drawn once with hfs, the focus layer, before any frame. The frames
				// are clipped below it and never repaint it.
				this.DrawGroupHeader( gtb, group, true, hfs, true );
				
				if(group.ShowCloseButton)
					this.DrawCloseButton(gtb,group,hfs);

				Region tmpRegion = new Region( clientRectangle );


				// Returns before any bitmap is allocated only when both sides of innerBounds are
				// non-positive. _collapsed is reset first so the group is not left marked.
				if (innerBounds.Width <= 0 && innerBounds.Height <= 0)
				{
					group._collapsed = false;
					return;
				}
				// Both bitmaps are taller than innerBounds by the content height, so the content
				// can be drawn shifted by its full height. For example, innerBounds 200×400 with a
				// 120-pixel container gives 200×520 bitmaps.
				imgGroup = new Bitmap(innerBounds.Width, innerBounds.Height + group.ContainerBounds.Height, gtb);
				imgComplete = new Bitmap(innerBounds.Width, innerBounds.Height + group.ContainerBounds.Height, gtb);
				gImage = Graphics.FromImage(imgGroup);
				gImgComplete = Graphics.FromImage(imgComplete);
				Rectangle tmpRectComplete = new Rectangle(0,0, innerBounds.Width, innerBounds.Bottom + group.ContainerBounds.Height );
				this.DrawBackground(gImgComplete, innerBounds);
				bg = new SolidBrush(Color.Transparent);
				gImage.FillRectangle( bg, innerBounds );
				bg.Dispose();
				bg= null;
				// gImage is clipped to the area below the header, so the background and content
				// copy cover only the part that slides.
				gImage.Clip = tmpRegion;
				this.DrawBackground(gImage, tmpRectComplete);
                this.DrawBackground(gImgComplete, tmpRectComplete);
			
				// Fade effect
				if( this.effect == Janus.Windows.ExplorerBar.Effect.Fade)
				{
                    this.FadeOut(gImage, group.ContainerBounds, 190);
				}

				gtb.Clip = clientRegion;
		
				gImgComplete.Clip = clientRegion;

				// The moving rectangle starts at the header bottom across the full client width.
				// Each frame moves it up by 15 pixels.
				Rectangle tmpRect = new Rectangle( this.ClientRectangle.Left, group.HeaderBounds.Bottom, ClientRectangle.Width, imgGroup.Height);
			
		
				// Busy-waits: an iteration draws only when ElapsedTime reports that the current
				// delay has passed, and otherwise loops straight back.
				while(shouldStop)
				{
                    if (ElapsedTime(t1))
					{
						t1 = DateTime.Now.Ticks;
						tmpRect.Y = tmpRect.Y - 15;
						// Last frame: the content is pinned one container height above the header
						// bottom, plus one pixel. Example: header bottom 100 and container 120
						// give Y values 85, 70, … and then −19 on the eighth frame, when dlargo is
						// 105 and 105 + 15 reaches 120.
						if(dlargo + 15 >= group.ContainerBounds.Height)
						{
							group._collapsed = false;
							tmpRect.Y = group.HeaderBounds.Bottom - group.ContainerBounds.Height + 1;
						
							shouldStop = false;
						}
						dlargo += 15;
						// Every frame first repaints the whole background into imgComplete, so the
						// previous frame's content leaves no trail.
						this.DrawBackground( gImgComplete, actualTotalRect);
						// The source strip always starts at the header bottom in imgGroup. Only
						// the destination Y moves, so the same content appears shifted.
						gImgComplete.DrawImage( imgGroup, tmpRect, tmpRect.Left, group.HeaderBounds.Bottom, tmpRect.Width, tmpRect.Height, GraphicsUnit.Pixel );
						// The complete frame is copied at the origin. gb's innerBounds clip keeps
						// it inside the group area.
						gb.DrawImageUnscaled(imgComplete,0,0);
					}
				}
				// innerBounds loses the group's client height after the animation, here and in the expand
				// branch.
				this.innerBounds.Height -= group.ContainerBounds.Height;
				group._collapsed = false;
				// animating is cleared before the relayout and repaint that follow the animation.
				animating = false;
				// Remeasures now that innerBounds and _collapsed reflect the collapsed state, then
				// forces an immediate repaint with Invalidate and Update.
				MeasureGroups(gtb, style);
				Invalidate(true);
				Update();
				tmpRegion.Dispose();
				tmpRegion = null;
			}
			else
			{
				// RecalcLayout for the expanded group can change scrollBar.Visible. If it turns on, it is
				// kept hidden while the frames are drawn. After the loop it is restored and a full
				// relayout replaces the plain invalidate.
				bool vislargeIL = scrollBar.Visible;
				// Measuring before drawing gives the expanded group its final HeaderBounds and
				// ContainerBounds, which the rectangles and bitmaps below depend on.
				MeasureGroups(gtb, style);
				bool nvislargeIL = scrollBar.Visible;
				if( nvislargeIL != vislargeIL)
				{
					if(nvislargeIL)
					{
						scrollBar.Visible = false;
						itemsMeasured = true;
						muestrc = true;
					}
				}
			
				// Drawn with hfs like the collapse path. Here the last argument is false.
				this.DrawGroupHeader( gtb, group, true, hfs, false );
				if(group.ShowCloseButton)
					this.DrawCloseButton(gtb,group,hfs);


				// Recomputed after measuring, because the header and container bounds may have
				// moved. The height here uses ContainerBounds.Bottom, not its height.
				if (columns == 1)
					clientRectangle = new Rectangle(0, group.HeaderBounds.Bottom, this.ClientRectangle.Width, innerBounds.Height + group.ContainerBounds.Bottom);
				else
					clientRectangle = new Rectangle(group.HeaderBounds.Left, group.HeaderBounds.Bottom, group.HeaderBounds.Width, innerBounds.Height + group.ContainerBounds.Bottom);
				Region tmpRegion = new Region(clientRectangle);

				// Same guard as the collapse path: nothing is allocated when both sides of
				// innerBounds are non-positive.
				if (innerBounds.Width <= 0 && innerBounds.Height <= 0)
					return;

				// Content starts one container height above the header bottom and slides down.
				// Example: header bottom 100 and container 120 give imgstarty −20. The last frame
				// sets Y to −20 + 120 = 100.
				int imgstarty = group.HeaderBounds.Bottom - group.ContainerBounds.Height;

				imgGroup = new Bitmap(innerBounds.Width, innerBounds.Height + group.ContainerBounds.Bottom, gtb);
				gImage = Graphics.FromImage( imgGroup);

				imgComplete = new Bitmap(innerBounds.Width, innerBounds.Height + group.ContainerBounds.Bottom, gtb );
				gImgComplete=Graphics.FromImage(imgComplete);

				Rectangle tmpRectComplete = new Rectangle(0,0, ClientRectangle.Width, innerBounds.Height + group.ContainerBounds.Bottom);

				// Same preparation as the collapse path: a clipped content copy in gImage and an
				// unclipped background in gImgComplete.
				gImage.Clip = tmpRegion;
				bg = new SolidBrush(Color.Transparent);
				gImage.FillRectangle(bg,tmpRectComplete);
                this.DrawBackground(gImage, tmpRectComplete);
                this.DrawBackground(gImgComplete, tmpRectComplete);
				bg.Dispose();
				bg = null;

				// Fade effect
				if( this.effect == Janus.Windows.ExplorerBar.Effect.Fade)
				{
                    this.FadeOut(gImage, group.ContainerBounds, 190);
				}
				
				gtb.Clip = clientRegion;
			
				gImgComplete.Clip = clientRegion;
				
				// Moves down by 15 pixels per frame, the mirror of the collapse loop.
				Rectangle tmpRect = new Rectangle( ClientRectangle.Left, imgstarty, ClientRectangle.Width, imgGroup.Height );
		
			
				while(shouldStop)
				{
                    if (ElapsedTime(t1))
					{
						t1 = DateTime.Now.Ticks;
						tmpRect.Y = tmpRect.Y + 15;
						// On the last frame the content is placed exactly at its final offset,
						// whatever remainder the 15-pixel steps left.
						if(dlargo + 15 >= group.ContainerBounds.Height)
						{
							tmpRect.Y  = imgstarty + group.ContainerBounds.Height;
							shouldStop = false;
						}
						dlargo += 15;
						this.DrawBackground(gImgComplete, actualTotalRect);
						gImgComplete.DrawImage( imgGroup, tmpRect, tmpRect.Left, group.HeaderBounds.Bottom, tmpRect.Width, tmpRect.Height, GraphicsUnit.Pixel );
						gb.DrawImageUnscaled(imgComplete,0,0);
					}
				}
				animating = false;
				// Puts back the scroll bar visibility MeasureGroups produced. It was hidden only
				// while the frames were drawn.
				scrollBar.Visible = nvislargeIL;
				this.innerBounds.Height -= group.ContainerBounds.Height;
				// If the scroll bar was switched on, a full RefreshLayout is needed. Otherwise
				// repainting the control is enough.
				if(muestrc)
					RefreshLayout();
				else
					this.Invalidate(true);

				Update();
				tmpRegion.Dispose();
				tmpRegion = null;
			}

			// Releases the region, the content bitmap and its Graphics, and the header Graphics.
			clientRegion.Dispose();
			clientRegion = null;

			if (imgGroup != null)
			{
				imgGroup.Dispose();
				imgGroup = null;
			}
			if(gImage != null)
			{
				gImage.Dispose();
				gImage = null;
			}
			if(gtb != null)
			{
				gtb.Dispose();
				gtb = null;
			}
            // Merge may hand back the same instance, so a style is disposed only when it differs
            // from the one it was built on. This stops hfs and fs sharing resources that get
            // disposed twice.
            if (hfs != fs)
                hfs.DisposeResources();
            if (fs != style)
                fs.DisposeResources();
		}

        /// <summary>
        /// Paces the animation frames. A tick is 100 ns, so animationDelay * 10000 ticks is animationDelay milliseconds.
        /// Each frame that fires cuts the next wait by 5 ms: starting from 50 the waits are 50, 45,
        /// 40 … 5 ms. From the eleventh frame on, animationDelay is zero or negative and every call returns
        /// true.
        /// </summary>
        internal bool ElapsedTime(long tempTime)
		{
			// tempTime is the tick count stored when the previous frame fired.
			long elapsed = DateTime.Now.Ticks - tempTime;
			if(elapsed >= this.animationDelay * 10000L)
			{
				animationDelay -= 5;
				return true;
			}
			else
			{
				return false;
			}
		}
		[DefaultValue(true), 
		Description("Indicates whether a border is drawn around a group.")]
		public bool ShowGroupBorder
		{
			get
			{
				return showGroupBorder;
			}
			set
			{
				// Only a real change repaints. containersLaidOut picks between a full relayout and a plain
				// invalidate.
				if(this.showGroupBorder != value)
				{
					this.showGroupBorder = value;
					if(containersLaidOut)
					{
						RefreshLayout();
					}
					else
					{
						Invalidate(true);
					}
				}
			}
		}
		/// <summary>
		/// A plain setter with no repaint. The value is read the next time AnimateChangeGroup runs.
		/// </summary>
		[DefaultValue(Janus.Windows.ExplorerBar.Effect.Fade), 
		Description("Indicates which effect to use when groups are expanded/collapsed.")]
		public Effect Effect
		{
			get
			{
				return effect;
			}
			set
			{
				effect = value;
			}
		}

		
		
		/// <summary>
		/// Changing it relays out the control. SelectImage and SelectImageIndexListLarge ignore any
		/// value outside the imageList range, including the default −1.
		/// </summary>
		[Description("Specifies the default image list index value of the image displayed in the items."),
		DefaultValue(-1)]
		public int DefaultItemImageIndex
		{
			get
			{
				return this.defaultItemImageIndex;
			}
			set
			{
				if(this.defaultItemImageIndex != value)
				{
					this.defaultItemImageIndex = value;
					RefreshLayout();
				}
			}
		}
		
		/// <summary>
		/// Changing it triggers RefreshLayout, as for the item default.
		/// </summary>
		[DefaultValue(-1), 
		Description("Specifies the default image list index value of the image displayed in the groups.")]
		public int DefaultGroupImageIndex
		{
			get
			{
				return this.defaultGroupImageIndex;
			}
			set
			{
				if(this.defaultGroupImageIndex != value)
				{
					this.defaultGroupImageIndex = value;
					RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Returns the image-list index for a button item, or -1. Disabled index first, when the
		/// item, its group or the control is disabled. Then the selected index when the item is selectedItem,
		/// then the focus index when it is focused. After those comes ImageIndex, then the default
		/// defaultItemImageIndex. An index outside imageList is skipped and the next choice is tried. Items with their own
		/// Image or Icon always get -1, so DrawItem draws those directly.
		/// </summary>
		private int SelectImageIndexListLarge(ExplorerBarItem exbi)
		{
			if(exbi.ItemType == ItemType.LinkButton)
			{
                if (exbi.Image == null && exbi.Icon == null)
				{
					// Any exception while reading the item or the image list turns into −1, which
					// means no list image.
					try
					{
						if(imageList != null)
						{
							// Only one state index is tried, chosen in the order disabled,
							// selected, focused. If it is out of range, the code falls through to
							// ImageIndex and then to the default, not to another state index.
							if(!exbi.Enabled || !Enabled || !exbi.Group.Enabled )
							{
								if(exbi.ImageDisabledIndex >= 0 && exbi.ImageDisabledIndex < imageList.Images.Count)
									return exbi.ImageDisabledIndex;
							}
							else if( exbi == selectedItem)
							{
								if(exbi.ImageSelectedIndex >= 0 && exbi.ImageSelectedIndex <imageList.Images.Count )
									return exbi.ImageSelectedIndex;
							}
							else if(exbi._state == ItemState.Focus ||exbi._state == ItemState.SelectedFocus)
							{
								if(exbi.ImageFocusIndex >= 0 && exbi.ImageFocusIndex < imageList.Images.Count )
									return exbi.ImageFocusIndex;
							}
							if(exbi.ImageIndex >=0 && exbi.ImageIndex < imageList.Images.Count)
								return exbi.ImageIndex;
							if(this.defaultItemImageIndex >=0 && this.defaultItemImageIndex < imageList.Images.Count)
								return this.defaultItemImageIndex;
						}

					}
					catch
					{
						return -1;
					}
				}		
			}
			return -1;
		}
        /// <summary>
        /// Same order of choices as SelectImageIndexListLarge, but returns the Image itself. An
        /// item's own Image wins outright. Icon is not checked here: DrawItem tests Icon before the
        /// image this returns, so an icon still wins when drawing. Non-LinkButton items, a missing
        /// imageList, no valid index and any exception all give null.
        /// </summary>
        private Image SelectImage(ExplorerBarItem exbi)
        {
            if (exbi.ItemType == ItemType.LinkButton)
            {
                if (exbi.Image != null)
                {
                    return exbi.Image;
                }
                else
                {
                    try
                    {
                        if (imageList != null)
                        {
                            if (!exbi.Enabled || !Enabled || !exbi.Group.Enabled)
                            {
                                if (exbi.ImageDisabledIndex >= 0 && exbi.ImageDisabledIndex < imageList.Images.Count)
                                    return imageList.Images[exbi.ImageDisabledIndex];
                            }
                            else if (exbi == selectedItem)
                            {
                                if (exbi.ImageSelectedIndex >= 0 && exbi.ImageSelectedIndex < imageList.Images.Count)
                                    return imageList.Images[exbi.ImageSelectedIndex];
                            }
                            else if (exbi._state == ItemState.Focus || exbi._state == ItemState.SelectedFocus)
                            {
                                if (exbi.ImageFocusIndex >= 0 && exbi.ImageFocusIndex < imageList.Images.Count)
                                    return imageList.Images[exbi.ImageFocusIndex];
                            }

                            if (exbi.ImageIndex >= 0 && exbi.ImageIndex < imageList.Images.Count)
                                return imageList.Images[exbi.ImageIndex];
                            if (this.defaultItemImageIndex >= 0 && this.defaultItemImageIndex < imageList.Images.Count)
                                return imageList.Images[this.defaultItemImageIndex];
                        }

                    }
                    catch
                    {
                        return null;
                    }
                }
            }
            return null;
        }
		
		[DefaultValue(ForegroundThemeStyle.None), 
		Description("Determines which predefined foreground is as the default used to draw an area when using themes.")]
		public ForegroundThemeStyle DefaultForegroundThemeStlye
		{
			get
			{
				return foregroundTheme;
			}
			set
			{
				// None is refused because foregroundTheme is what DrawItem puts in place of a None foreground
				// style. Assigning the current value does nothing and never throws.
				if(foregroundTheme != value)
				{
					if(value == ForegroundThemeStyle.None)
						throw new ArgumentException();
					foregroundTheme = value;
					Invalidate(true);
				}
			}
		}
        /// <summary>
        /// Header foreground styles go to themeBuilder.PaintText, with a flag telling special
        /// headers apart. Item text uses a themed brush when shouldRenderThemedText is set, and
        /// DrawText otherwise. Any other style value draws nothing. The header cases need
        /// themeBuilder to exist.
        /// </summary>
        void DrawGroupText(Graphics dc, string txt, Font font, ForegroundThemeStyle foregroundThemeStlye, System.Drawing.Rectangle rectText, ExplorerArea area, StringFormat stringFormat, bool selected, bool shouldRenderThemedText)
        {
            Brush _BrushText = null;
            VisualStyle visualStyle = this.GetVisualStyle(area);
            switch (foregroundThemeStlye)
            {
                case ForegroundThemeStyle.GroupHeader:
                    this.themeBuilder.PaintText(dc, font, txt, visualStyle, false, rectText, stringFormat, selected, shouldRenderThemedText);
                    break;
                case ForegroundThemeStyle.SpecialGroupHeader:
                    this.themeBuilder.PaintText(dc, font, txt, visualStyle, true, rectText, stringFormat, selected, shouldRenderThemedText);
                    break;
                case ForegroundThemeStyle.Item:
                    if (shouldRenderThemedText)
                    {
                        if (visualStyle == VisualStyle.Office2003)
                        {
                             // Office2003 uses a fixed text colour from themeBuilder. Other visual
                             // styles take a brush that depends on selected.
                             _BrushText = new SolidBrush(this.themeBuilder.office2003TextColor);
                        }
                        else
                        {
                            _BrushText = this.themeBuilder.GetItemColor(selected);
                        }
                        if (_BrushText != null)
                        {
                            dc.DrawString(txt, font, _BrushText, rectText, stringFormat);
                        }
                    }
                    else
                    {
						this.DrawText( dc, Janus.Windows.ExplorerBar.AlphaMode.Opaque, txt, font, stringFormat,rectText, true);
                    }
                    break;
            }
            // The brush from either source is disposed here, so this method owns it.
            if (_BrushText != null)
            {
                _BrushText.Dispose();
                _BrushText = null;
            }
        }
        /// <summary>
        /// Looks up the per-area visual style. Default, or an area not listed, falls back to the
        /// control's VisualStyle. For example, ItemsStyle = Default with VisualStyle = Office2003
        /// gives Office2003.
        /// </summary>
        private VisualStyle GetVisualStyle(ExplorerArea area)
        {
            VisualStyle visualStyle = VisualStyle.Default;
            switch (area)
            {
                case ExplorerArea.Background:
                    visualStyle = this.VisualStyleAreas.BackgroundStyle;
                    break;
                case ExplorerArea.GroupHeader:
                    visualStyle = VisualStyleAreas.GroupHeaderStyle;
                    break;
                case ExplorerArea.Items:
                    visualStyle = VisualStyleAreas.ItemsStyle;
                    break;
                case ExplorerArea.Border:
                    visualStyle = VisualStyleAreas.BorderStyle;
                    break;
                case ExplorerArea.HoverItem:
                    visualStyle = VisualStyleAreas.HoverItemStyle;
                    break;
                case ExplorerArea.SelectedItem:
                    visualStyle = VisualStyleAreas.SelectedItemStyle;
                    break;
            }
            if (visualStyle == VisualStyle.Default)
                visualStyle = this.VisualStyle;
            return visualStyle;
        }
        /// <summary>
        /// Paints a themed background. rectGradient is the area the gradient is computed over,
        /// which can be larger than the rectFill being painted. An empty or negative fill does
        /// nothing. Theme styles not listed draw nothing.
        /// </summary>
        internal void DrawControlBackground(Graphics dc, BackgroundThemeStyle themeStyle, Rectangle rectGradient, Rectangle rectFill, ExplorerArea area, bool selected, bool focused, bool enabled, bool ctrlPressed)
        {
            VisualStyle visualStyle = this.GetVisualStyle(area);
            if (rectFill.Width <= 0 || rectFill.Height <= 0)
                return;
            switch (themeStyle)
            {
                case BackgroundThemeStyle.ControlBackground:
                    // selected and focused are passed only to the item painter. The inverted
                    // header uses enabled and ctrlPressed.
                    this.themeBuilder.DrawControlBackground(dc, rectGradient, rectFill, visualStyle);
                    break;
                case BackgroundThemeStyle.Items:
                    this.themeBuilder.PaintItemBackground(dc, rectGradient, rectFill, visualStyle, selected, focused);
                    break;
                case BackgroundThemeStyle.GroupHeader:
                case BackgroundThemeStyle.SpecialGroupHeader:
                    HeaderRoundCorners hrc = this.headerRoundCorners;
                    if (headerRoundCorners == HeaderRoundCorners.UseDefault)
                    {
                        if (visualStyle == VisualStyle.Office2003)
                            hrc = HeaderRoundCorners.Left;
                        else
                            hrc = HeaderRoundCorners.Both;
                    }

                    if (themeStyle == BackgroundThemeStyle.SpecialGroupHeader)
                    {
                        this.themeBuilder.PaintHeaderBackground(dc, rectGradient, rectGradient, visualStyle);
                    }
                    else
                       this.themeBuilder.PaintHeaderBackground(dc, rectGradient, rectGradient, visualStyle);
                    break;
                
                case BackgroundThemeStyle.GroupHeaderInverted:
                    this.themeBuilder.DrawInvertedHeader(dc, rectGradient, false, ctrlPressed, selected, enabled);
                    break;
            }
        }
		/// <summary>
		/// Paints one item: it lays out the image and text rectangles, picks hover or selected
		/// styles, fills the background (plain or themed), draws the icon or image, enabled or
		/// greyed, and then the text and focus rectangle. The text and focus rectangle are drawn
		/// only when selected is true.
		/// </summary>
		private void DrawItem( Graphics dc, ExplorerBarItem exbi, 
            Rectangle rect, ExplorerBarFormatStyle stl, bool selected )
		{
			Rectangle rctImage= Rectangle.Empty;
			StringFormat stringFormat = new StringFormat();
			if(useMnemonic)
				stringFormat.HotkeyPrefix = HotkeyPrefix.Show;
			
            // The item rectangle loses 1 pixel on each side. Text then starts 2 pixels further in,
            // plus the item's Indent.
            rect.Inflate(-1, 0);
            
            Rectangle rectText = rect;
            Rectangle rectImage = rect;

            rectText.X +=2;
            rectText.Width-=2;
		   
			if(exbi.Indent!=0)
			{
				rectText.X +=exbi.Indent;
				rectText.Width -= exbi.Indent;
			}

			int imageHeight=0;
			int imageWidth=0;
			Size size = Size.Empty;
            

			bool hov=false;
			bool fcs=false;

			bool themeArea = IsThemedArea(ThemedArea.Items);
			
			ExplorerBarFormatStyle itemStyle = stl;

			// Image choice is resolved once, before any layout, because whether an image exists
			// decides the text rectangle.
			Image smIm = this.SelectImage(exbi);

            // Saved so the underline forced on for hover can be put back on the style before it is
            // disposed.
            TriState textUnderline = stl.FontUnderline;

            // An item draws as enabled only when the item, the control and its group are all
            // enabled. Disabled items skip the hover and selected styles and get greyed images.
            bool enabled = exbi.Enabled && this.Enabled && exbi.Group.Enabled;	
			int endImagePosition = 0;
			int xImgPos = rect.X;

            Alignment actualTextAlign = GetAlignment(exbi.TextAlignment);
            Alignment actualImageAlign = GetAlignment(exbi.ImageAlignment);

            if (exbi.ItemType == ItemType.LinkButton)
			{
				if ((smIm != null)|| (exbi.Icon != null))
				{
					size = GetItemIconSize(exbi);
					
					
					imageHeight = size.Height;
					imageWidth = size.Width;
					int actualIPos = 0;
					// Images are centred vertically when the row is taller; otherwise they sit 2
					// pixels above the bottom. Example: a row 24 high with a 16-pixel image gives
					// Top + 4.
					if(rect.Height > imageHeight)
					{
						actualIPos = (rect.Height - imageHeight) / 2 + rect.Top;
					}
					else
					{
						actualIPos = rect.Bottom - 2 - imageHeight;
					}

                    if (actualImageAlign == Alignment.Near)
                    {
                        // A near image sits 5 pixels plus Indent from the left. Near text then
                        // starts 4 pixels past the image's right edge and loses the image width
                        // plus 9 pixels.
                        rctImage = new Rectangle(rect.Left + 5 + exbi.Indent, actualIPos, imageWidth, imageHeight);
                        if (actualTextAlign == Alignment.Near)
						{
							rectText.X = rctImage.Right + 4;
							rectText.Width -= rctImage.Width + 9;
						}
						
						
                    }
                    else if (actualImageAlign == Alignment.Far)
                    {
                        // A far image sits 5 pixels from the right edge. Far text loses the image
                        // width plus 9 pixels so it ends before the image.
                        rctImage = new Rectangle(rect.Right - imageWidth - 5, actualIPos, imageWidth, imageHeight);
                        if (actualTextAlign == Alignment.Far)
                        {
                            rectText.Width -= rctImage.Width + 9;
                        }
                    }
                    else
                    {
                        // A centred image is centred in the row and then shifted right by Indent.
                        int xCent = rect.Left + exbi.Indent + (rect.Width - imageWidth) / 2;
                        rctImage = new Rectangle(xCent, actualIPos, imageWidth, imageHeight);

                    }
					// Kept for the focus rectangle, which starts at the image and stretches to
					// cover it.
					xImgPos = rctImage.Left;
					endImagePosition = rctImage.Right;
				}
				if (enabled)
				{
					// Hover style is hoverItemFormatStyle over stl. Themed item text is underlined on hover when the
					// hover area is not Office2003 and the style explicitly has no underline.
					if (exbi._state == ItemState.Focus)
					{
						itemStyle = stl.Merge(hoverItemFormatStyle);
						if (itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.None)
							itemStyle.ForegroundThemeStyle = foregroundTheme;
						if (themeArea && itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.Item && this.GetVisualStyle(ExplorerArea.HoverItem) != VisualStyle.Office2003 && itemStyle.FontUnderline == TriState.False)
						{
							itemStyle.FontUnderline = TriState.True;
						}
						hov = true;
					}
					// The selected style is merged onto stl, not onto the hover style, so it
					// replaces any hover merge. hov stays true, though, and still affects themed
					// painting.
					if((keepSelection && selectedItem == exbi) || (currentItem == exbi && exbi._state == ItemState.Focus))
					{
						itemStyle = stl.Merge(selectedItemFormatStyle);
						if (itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.None)
							itemStyle.ForegroundThemeStyle = foregroundTheme;
						fcs = true;
					}
				}
			}
		
	
			// A style with no foreground theme falls back to foregroundTheme.
			if (itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.None)
				itemStyle.ForegroundThemeStyle = foregroundTheme;

			// Unthemed items fill with the style's brush. For Office2003 items the brush is sized
			// to the group's container, so the gradient runs across the whole group and not each
			// row.
			if(!themeArea)
			{
				Rectangle tmpRect = rect;
				VisualStyle vst = this.GetVisualStyle(ExplorerArea.Items);
				if (vst == VisualStyle.Office2003)
					tmpRect = exbi.Group.ContainerBounds;
				if(itemStyle.GetBackgroundBrush(rect)!=null)
				{
					dc.FillRectangle( itemStyle.GetBackgroundBrush(tmpRect), rect);
					
					// In Office2003 hover style, a hovered or selected item also gets a Highlight
					// border.
					if((hov || fcs) && this.GetVisualStyle(ExplorerArea.HoverItem) == VisualStyle.Office2003 )
					{
						PaintHelper.DrawBorder(dc, SystemPens.Highlight, rect);
					}
				}
			
			}
			else
			{
                Rectangle rectBg = rect;
                // A themed Items background also takes its gradient over the group container.
                if (itemStyle.BackgroundThemeStyle == BackgroundThemeStyle.Items)
                {
                    rectBg = exbi.Group.ContainerBounds;
                }
                this.DrawControlBackground(dc, itemStyle.BackgroundThemeStyle, rectBg, rect, ExplorerArea.Items, hov, fcs, enabled,false );				
			}
			if(exbi.Icon!=null && exbi.ItemType == ItemType.LinkButton)
			{
                // Disabled icons are converted to a bitmap at the image rectangle's size and drawn
                // greyed against the style's back colour.
                if (enabled)
                {
                    dc.DrawIcon(exbi.Icon, rctImage);
                }
                else
                {
                    Bitmap ico = new Bitmap( exbi.Icon.ToBitmap(), rctImage.Size);
                    ControlPaint.DrawImageDisabled( dc, ico, rctImage.X, rctImage.Y, itemStyle.BackColor);
                    ico.Dispose();
                    ico = null;
                }
			}
			else if(smIm!=null)
			{
                if (enabled)
                {
                    // Enabled list images are drawn by imageList at the target size; images the item owns
                    // are drawn directly.
                    int sIndex = SelectImageIndexListLarge(exbi);
                    if (sIndex >= 0 && imageList != null && sIndex < imageList.Images.Count)
                    {
                        this.imageList.Draw(dc, rctImage.X, rctImage.Y, rctImage.Width, rctImage.Height, sIndex);
                    }
                    else
                        dc.DrawImage(smIm, rctImage);
                }
                else
                {
                    Bitmap imgd=new Bitmap( smIm, rctImage.Size);
			
					System.Windows.Forms.ControlPaint.DrawImageDisabled(dc, imgd, rctImage.X, rctImage.Y, itemStyle.BackColor);
			
					imgd.Dispose();
					imgd=null;
                }
			}
			// Far and centred text set endImagePosition to the row's right edge, so the focus
			// rectangle can reach that edge.
			if(actualTextAlign == Alignment.Near)
				stringFormat.Alignment = StringAlignment.Near;
			else if(actualTextAlign == Alignment.Far)
			{
				stringFormat.Alignment=StringAlignment.Far;
				endImagePosition = rect.Right;
			}
			else
			{
				stringFormat.Alignment=StringAlignment.Center;
				endImagePosition = rect.Right;
			}
			
			stringFormat.LineAlignment=StringAlignment.Center;

            Font drawFont = itemStyle.GetFont(Font);

			stringFormat.Trimming = StringTrimming.EllipsisCharacter;
			stringFormat.FormatFlags = stringFormat.FormatFlags|StringFormatFlags.LineLimit;
			stringFormat.FormatFlags = stringFormat.FormatFlags|StringFormatFlags.FitBlackBox;
			// The tab stop is four times the font size in points. For example, 8.25 gives
			// (int)33.0 = 33.
			int desTabs=(int)(drawFont.Size*4);
			stringFormat.SetTabStops(0.0f, new float[]{ desTabs});	

			if(exbi.WordWrap == false)
			{
				stringFormat.FormatFlags = stringFormat.FormatFlags|StringFormatFlags.NoWrap;
			}

			// Separators never draw text. Text and the focus rectangle are drawn only when
			// selected is passed as true.
			if(exbi.ItemType != ItemType.Separator)
			{	
				if(selected)
				{
					if(enabled)
					{
						Brush fbColor = null;
						// Unthemed areas, or a style with no foreground theme, draw with the
						// style's own fore colour brush.
						if(!themeArea || itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.None)
						{
							fbColor = itemStyle.ForeColorBrush;
							if (fbColor != null)
							{
								dc.DrawString(exbi.Text, drawFont, fbColor, rectText, stringFormat);
							}
						}
						else
						{
							// Themed Description items use the group-header text style. Other
							// items use their resolved foreground theme.
							if(exbi.ItemType == ItemType.Description)
							{
								DrawGroupText(dc,exbi.Text,drawFont, ForegroundThemeStyle.GroupHeader,rectText, ExplorerArea.Items, stringFormat, hov, true );
							}
							else
							{
								DrawGroupText(dc,exbi.Text,drawFont, itemStyle.ForegroundThemeStyle,rectText, ExplorerArea.Items, stringFormat, hov, true );
							}
						}
						// A dashed focus rectangle goes around activeItem's text, only when the control
						// contains focus and showFocusCues is set. Its width is the measured text plus the
						// gap from the item's left edge to the text. Centred text uses the full
						// item bounds.
						if (this.ShowFocusRectangle && this.ContainsFocus && exbi == activeItem && showFocusCues)
						{
							Pen pen = new Pen(SystemColors.ControlText);
							int strw = (int)dc.MeasureString(exbi.Text, drawFont, 0, stringFormat).Width;
							Rectangle tmpDrawRect = exbi.Bounds;
							tmpDrawRect.Width = strw + (rectText.Left - exbi.Bounds.Left);
							tmpDrawRect.X = xImgPos;
							if (actualTextAlign == Alignment.Near)
							{
								tmpDrawRect.X = rect.X + 2;
							}
							else if (actualTextAlign == Alignment.Far)
							{
								// For far-aligned text, the box's left edge moves to where the
								// text begins, if that is left of the image. Example:
								// rectText.Right 180 and text width 60 give 120.
								int xalign = rectText.Right - strw;
								if (xalign < tmpDrawRect.X)
									tmpDrawRect.X = xalign;
							}
							else
								tmpDrawRect = exbi.Bounds;

							if (endImagePosition > tmpDrawRect.Right)
								tmpDrawRect.Width = endImagePosition - tmpDrawRect.Left;

							tmpDrawRect.Inflate(-1, -1);
							pen.DashStyle = DashStyle.Dash;
							PaintHelper.DrawBorder(dc, pen, tmpDrawRect);
							pen.Dispose();
							pen = null;

						}
					}
					else
					{
						// Disabled text is offset 1 pixel right and down. Themed disabled text
						// goes through DrawGroupText with shouldRenderThemedText false, which for
						// Item styles means DrawText.
						rectText.Offset(1,1);
						if(!themeArea || itemStyle.ForegroundThemeStyle == ForegroundThemeStyle.None)
							this.DrawText( dc, itemStyle.ForeColorAlphaMode, exbi.Text, drawFont, stringFormat, rectText, true);
						else
							DrawGroupText(dc,exbi.Text,drawFont, itemStyle.ForegroundThemeStyle, rectText, ExplorerArea.Items, stringFormat, hov, false );		
					}
				}
			}

			// Only Office2003 draws a separator line: it is inset 8 pixels on each side at the
			// vertical middle. Bounds at left 10 with width 100 draw from x 18 to 102.
			if(exbi.ItemType == ItemType.Separator && this.GetVisualStyle(ExplorerArea.Items) == VisualStyle.Office2003)
			{
				int xst = exbi.Bounds.Left + 8;
				int yst = exbi.Bounds.Top + (exbi.Bounds.Height / 2);
				dc.DrawLine(SystemPens.ControlLightLight, xst, yst, xst + exbi.Bounds.Width - 16, yst);
			}
            
            
			// Restores the underline before DisposeResources. itemStyle can be stl itself when
			// neither hover nor selection applied.
			itemStyle.FontUnderline = textUnderline;
			itemStyle.DisposeResources();
			stringFormat.Dispose();
            stringFormat = null;
		}
        /// <summary>
        /// Hands e to OnDrawExplorerBarArea.
        /// </summary>
        internal void RenderBackgroundSurface(DrawExplorerBarAreaEventArgs e)
        {
            this.OnDrawExplorerBarArea(e);
        }
		/// <summary>
		/// Builds the effective style for an area. Headers: CreateDefaultAppearance(), then specialGroupsFormatStyle or groupsFormatStyle, then the
		/// group's FormatStyle. hoverSpecialGroupFormatStyle or hoverGroupFormatStyle goes on top when the group is focused and both it and the
		/// control are enabled. Items: CreateDefaultAppearance(), itemsFormatStyle, the group's ItemsFormatStyle, the item's
		/// FormatStyle, then hoverItemFormatStyle when focused and enabled. o must be an ExplorerBarItem for Items
		/// and an ExplorerBarGroup for any other area, or the cast throws.
		/// </summary>
		private ExplorerBarFormatStyle GetRenderStyle(ExplorerArea ss, object o)
		{
			ExplorerBarFormatStyle fsLocal = CreateDefaultAppearance();

            if (ss == ExplorerArea.GroupHeader)
			{
				ExplorerBarGroup grp = (ExplorerBarGroup)o;
                ExplorerBarFormatStyle _specialFstyle2 = null;
				if(grp.SpecialGroup)
				{
					_specialFstyle2 = fsLocal.Merge(specialGroupsFormatStyle);
				}
				else
				{
					_specialFstyle2 = fsLocal.Merge(groupsFormatStyle); 
				}

				ExplorerBarFormatStyle grpFstyle = _specialFstyle2.Merge(grp.FormatStyle);
				// focused here only means the control and group are enabled. The hover layer also
				// needs the group's state to be Focus or SelectedFocus.
				bool focused = base.Enabled && grp.Enabled;

				if( grp.State == ItemState.Focus || grp.State == ItemState.SelectedFocus)
				{
					if(focused)
					{
						if(grp.SpecialGroup)
						{
							grpFstyle = grpFstyle.Merge(hoverSpecialGroupFormatStyle);
						}
						else
						{
							grpFstyle = grpFstyle.Merge(hoverGroupFormatStyle);
						}
					}
				}
				return grpFstyle;
			}
			else
			{
                ExplorerBarGroup parentGroup = null;
				ExplorerBarItem item = null;
                
				if(ss == ExplorerArea.Items)
				{
					item = (ExplorerBarItem)o;
					parentGroup = item.Group;
					
				}
				else
				{
					parentGroup = (ExplorerBarGroup)o;
				}

				ExplorerBarFormatStyle itemStyle = fsLocal.Merge(itemsFormatStyle);
				itemStyle = itemStyle.Merge(parentGroup.ItemsFormatStyle);
                if (ss == ExplorerArea.Items)
				{
					ExplorerBarFormatStyle itemStyle2 = itemStyle.Merge(item.FormatStyle);
					bool focused = base.Enabled && parentGroup.Enabled && item.Enabled;
			
					if(item._state == ItemState.Focus || item._state == ItemState.SelectedFocus)
					{
						if(focused)
						{
							itemStyle2 = itemStyle2.Merge(hoverItemFormatStyle);							
						}
					}
					return itemStyle2;
				}
				else
					return itemStyle;
			}
		}
		/// <summary>
		/// Returns a brush sized to the bounds of the area asked for: header bounds, item bounds,
		/// or the group container for any other non-background area, so gradients span that area.
		/// The Background case builds a new SolidBrush that the caller must dispose.
		/// </summary>
		internal Brush GetBackgroundBrush(ExplorerArea ss, object o)
		{
			if (ss == ExplorerArea.Background)
				return new SolidBrush(BackColor);
			if(ss == ExplorerArea.GroupHeader)
			{
                ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);
				ExplorerBarGroup grp = (ExplorerBarGroup)o;
				if(fs != null)
					return fs.GetBackgroundBrush(grp.HeaderBounds);
			}
			else
			{
                ExplorerBarFormatStyle fs;
                ExplorerBarGroup parentGroup = null;
                ExplorerBarItem item = null;
                if (ss == ExplorerArea.Items)
                {
                    item = (ExplorerBarItem)o;
                    fs = this.GetRenderStyle(ss, o);
                    return fs.GetBackgroundBrush(item.Bounds);
                }
                else
                {
                    parentGroup = (ExplorerBarGroup)o;
                    ExplorerBarFormatStyle style = this.GetRenderStyle(ss, o);
                    return style.GetBackgroundBrush(parentGroup.ContainerBounds);
                }
			}
			return null;
		}

        /// <summary>
        /// Same area dispatch and style stacking as GetBackgroundBrush, returning only the back
        /// colour. Background gives the control's BackColor.
        /// </summary>
        internal Color GetBackgroundColor(ExplorerArea ss, object o)
        {
            if (ss == ExplorerArea.Background)
                return this.BackColor;
            if(ss == ExplorerArea.GroupHeader)
			{
			
				ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);
				ExplorerBarGroup grp = (ExplorerBarGroup)o;
				if(fs != null)
					return fs.BackColor;
			}
			else
			{
                ExplorerBarFormatStyle fs;
                ExplorerBarGroup parentGroup = null;
                ExplorerBarItem item = null;
                if (ss == ExplorerArea.Items)
                {
                    item = (ExplorerBarItem)o;
                    fs = this.GetRenderStyle(ss, o);
                    return fs.BackColor;
                }
                else
                {
                    parentGroup = (ExplorerBarGroup)o;
                    ExplorerBarFormatStyle style = this.GetRenderStyle(ss, o);
                    return style.BackColor;
                }


			}
			return Color.Empty;
        }
		/// <summary>
		/// Any area other than GroupHeader casts o to ExplorerBarItem. Separators return null, so
		/// callers must handle a missing brush.
		/// </summary>
		internal Brush GetForeColorBrush(ExplorerArea ss, object o)
		{
			ExplorerBarFormatStyle styleSheet = CreateDefaultAppearance();
			
			if(ss == ExplorerArea.GroupHeader)
			{
				ExplorerBarGroup grp = (ExplorerBarGroup)o;
				
				ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);
				return fs.ForeColorBrush;
			}
			else
			{
				ExplorerBarItem item = (ExplorerBarItem)o;
				if(item.ItemType == ItemType.Separator)
					return null;
				ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);
				
				return fs.ForeColorBrush;
			}
		}
        /// <summary>
        /// Mirrors GetForeColorBrush: headers take the group's merged fore colour, and separators
        /// give Color.Empty.
        /// </summary>
        internal Color GetForeColor(ExplorerArea ss, object o)
        {
            ExplorerBarFormatStyle styleSheet = CreateDefaultAppearance();

            if (ss == ExplorerArea.GroupHeader)
            {
                ExplorerBarGroup grp = (ExplorerBarGroup)o;

                ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);
                return fs.ForeColor;
            }
            else
            {
                ExplorerBarItem item = (ExplorerBarItem)o;
                if (item.ItemType == ItemType.Separator)
                    return Color.Empty;
                ExplorerBarFormatStyle fs = this.GetRenderStyle(ss, o);

                return fs.ForeColor;
            }
        }
        /// <summary>
        /// Paints one area with the same style layering as GetRenderStyle, but leaves out the hover
        /// layers. Background is drawn over the whole client rectangle. GroupHeader draws the
        /// header with its merged style. Items paints the item's group container background and
        /// watermark.
        /// </summary>
        internal void DrawSurfaceArea(Graphics dc, ExplorerArea area, object param)
		{
			if(area == ExplorerArea.Background)
			{
				this.DrawBackground(dc, ClientRectangle, ClientRectangle, true);
			}
			else
			{
                var render = CreateDefaultAppearance();
				ExplorerBarGroup group = null;
				ExplorerBarItem item = null;
				if(area == ExplorerArea.Items)
				{
					item = (ExplorerBarItem)param;
					group = item.Group;
					
				}
				else
				{
					group = (ExplorerBarGroup)param;
				}

				if(area == ExplorerArea.GroupHeader)
				{
					ExplorerBarFormatStyle _specialFstyle2 = null;
					if(group.SpecialGroup)
					{
						_specialFstyle2 = render.Merge(specialGroupsFormatStyle);
					}
					else
					{
						_specialFstyle2 = render.Merge(groupsFormatStyle);
					}
					// The merged group styles are disposed right after the header is drawn, the
					// special or plain one after the group's.
					ExplorerBarFormatStyle grpFstyle = _specialFstyle2.Merge(group.FormatStyle);
					this.DrawGroupHeader( dc, group, group.HeaderBounds, grpFstyle, false);
					grpFstyle.DisposeResources();
					_specialFstyle2.DisposeResources();
				}
				else
				{			
					ExplorerBarFormatStyle itemStyle = render.Merge(itemsFormatStyle);
					itemStyle = itemStyle.Merge(group.ItemsFormatStyle);
                    if (area == ExplorerArea.Items)
                    {
                        // Unthemed containers use the merged items style brush over
                        // ContainerBounds. Themed ones use themeBuilder's group brush.
                        if (!this.IsThemedArea(ThemedArea.Items))
                        {
                            this.DrawGroupBackground(dc, group, group.ContainerBounds, itemStyle.GetBackgroundBrush(group.ContainerBounds), group.ContainerBounds);
                        }
                        else
                        {
                            // themeBuilder is created on first use here as well, since the themed brush
                            // below needs it.
                            if (this.themeBuilder == null)
                            {
                                this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);
                            }
                            this.DrawGroupBackground(dc, group, group.ContainerBounds, this.themeBuilder.GroupBackBrush, group.ContainerBounds);
                        }
                        // The watermark is drawn over the container after the background fill.
                        group.WatermarkImage.RenderImage(dc, group.ContainerBounds);
                    }
                    else
                    {
                        ExplorerBarFormatStyle et2 = itemStyle.Merge(item.FormatStyle);
                        this.DrawItem(dc, item, item.Bounds, et2, false);
                        et2.DisposeResources();
                    }
					itemStyle.DisposeResources();
				}
				render.DisposeResources();
			}
			
		}


	}
}
