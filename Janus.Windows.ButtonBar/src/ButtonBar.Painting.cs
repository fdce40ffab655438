using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Runtime.InteropServices;
using Janus.Windows.ButtonBar.Design;
using Janus.Windows.Common.Layouts;
using Janus.Windows.ButtonBar.Internal;
using Janus.Windows.Common;
using System.Globalization;
namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The ButtonBar control is a rich and flexible control for displaying navigation buttons.
	/// </summary>
	public partial class ButtonBar : Control, IButtonBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		/// <summary>
		/// Scrolls the ButtonBar of groups so that the item is visible, and if necessary changes the currently selected group.
		/// </summary>
		/// <param name="item">The item which should be made visible.</param>
		public void EnsureVisible(ButtonBarItem item) {
			// Returns without doing anything when the control, the item or its group is hidden, or
			// when the item belongs to another ButtonBar.
			if (this.Visible == false || item.Visible == false || item.ButtonBar != this ||
				item.Group.Visible == false) return;
			
			// Sizes must be current before the item rectangles are compared below.
			if (!controlAreaPainted) {
				Graphics gg = CreateGraphics();
				ButtonBarFormatStyle f = groupsBackgroundFormatStyle;
				this.LayoutGroups(gg, f);
				gg.Dispose();
			}
			
			// Update forces any pending paint to run now. If firstVisibleItem is still null after that,
			// nothing is scrolled.
			if (firstVisibleItem == null) {
				base.Update();
				if (firstVisibleItem == null) return;
			}

			// Selecting the group clears firstVisibleItem (see SelectedGroup). Update repaints synchronously
			// so the new group's layout exists before scrolling.
			if (activeGroup != item.Group) {
				this.SelectedGroup = item.Group;
				base.Update();
			}
			
			// Item rectangles of the newly selected group must be measured before the scroll loops
			// read them.
			if (!groupsBackgroundPainted) {
				Graphics gg = CreateGraphics();
				ButtonBarFormatStyle f = groupsBackgroundFormatStyle;
				this.ArrangeGroup(gg, activeGroup, f);
				gg.Dispose();
			}
			
			// The down loop runs before the up loop, so when the item is larger than the items
			// area the second loop wins and the item's top (or left) edge is what ends up visible.
			// Vertically the bottom test uses RectangleOuter but the top test uses RectangleInner.
			if (orientation == ButtonBarOrientation.Vertical) {
				while (item.Boundaries.Bottom > clientArea.Bottom) this.Updationgroups();
				while (item.Boundaries.Top < clientArea.Top) this.UpScroll();
			} else {
				while (item.Boundaries.Right > clientArea.Right) this.Updationgroups();
				while (item.Boundaries.Left < clientArea.Left) this.UpScroll();
			}
			this.Invalidate();
		}
		#region Public Properties
		/// <summary>
		/// Gets or sets a value indicating which group is currently selected.
		/// </summary>
		/// <value>The ButtonBarGroup object currently selected.</value>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		[Description("The ButtonBarGroup object currently selected.")]
		public ButtonBarGroup SelectedGroup
		{
			get
			{
				return activeGroup;
			}
			set
			{
				if (value != this.activeGroup) {
					// null is accepted only when the bar has no groups; otherwise
					// ArgumentNullException is thrown.
					if (value == null && groups.Count > 0) {
						throw new ArgumentNullException();
					}
					
					// SelectingGroup is raised before any state changes, so a handler that sets
					// Cancel leaves the old group and item selected.
					GroupCancelEventArgs swE = new GroupCancelEventArgs(value);
					
					OnSelectingGroup(swE);
					
					if (swE.Cancel == true) {
						isSelectingGroup = false;
						return;
					}
					
					// The old group is deselected before activeGroup is replaced, so at most one
					// group carries the selected flag.
					isSelectingGroup = true;
					if (activeGroup != null) {
						activeGroup.SetSelected(false);
					}
					activeGroup = value;
					EventArgs e = new EventArgs();

					if (activeGroup != null)
						activeGroup.SetSelected(true);

					// Deselect current item of the previous group.
					this.SelectedItem = null;
					// firstVisibleItem is cleared on every group change. EnsureVisible relies on this and
					// calls Update after switching groups so it is rebuilt before scrolling.
					firstVisibleItem = null;
					// GroupSelected fires after activeGroup, its flag and the cleared item are in
					// place, but before visibility handling and the refresh.
					this.OnGroupSelected(e);
					
					// A group that is hidden can still become selected. SetGroupVisible(group, false) is then
					// applied to it.
					if (activeGroup != null && !activeGroup.Visible)
						this.SetGroupVisible(activeGroup, false);
					
					this.RefreshLayout(true);
				}
			}
		}
		
		/// <summary>
		/// Determines the appearance of the groups' headers in the ButtonBar.
		/// </summary>
		/// <value>
		/// A value of the Janus.Windows.ButtonBar.GroupAppearance indicating the appearance of the groups' headers in the ButtonBar. The default is Janus.Windows.ButtonBar.GroupAppearance.Light3D
		/// </value>
		[Description("Determines the appearance of the groups' headers in the ButtonBar.")]
		[DefaultValue(GroupAppearance.Light3D)]
		public GroupAppearance GroupAppearance
		{
			get
			{
				return groupAppearance; 
			}
			
			set { 
				if (groupAppearance != value) {
					groupAppearance = value;
					// groupHeaderPainter and gradientBrush may not exist yet, so each one is updated only
					// if present.
					if (groupHeaderPainter != null) {
						groupHeaderPainter.UpdateTheme(value);
					}
					if (gradientBrush != null) {
						gradientBrush.UpdateTheme(value);
					}
					this.RefreshLayout(false);
				}
			}
		}
		
		internal BorderStyle BorderStyleInternal
		{
			get {
				// None is kept as is. Otherwise an Office2003 border style always paints as Flat.
				if (BorderStyle == Janus.Windows.ButtonBar.BorderStyle.None) return BorderStyle;
				if (GetVisualStyle(ThemedArea.Border) == VisualStyle.Office2003) {
					return Janus.Windows.ButtonBar.BorderStyle.Flat;
				} else return BorderStyle;
			}
		}

		/// <summary>
		/// Gets or sets the BorderStyle of the ButtonBar.
		/// </summary>
		/// <value>
		/// A value of the Janus.Windows.ButtonBar.BorderStyle enumeration indicating the border style of the ButtonBar. The default is Janus.Windows.ButtonBar.BorderStyle.Light3D
		/// </value>
		[Description("The ButtonBar's border style.")]
		[DefaultValue(BorderStyle.Light3D)]
		public BorderStyle BorderStyle
		{
			get { 
				return borderStyle; 
			}
			set { 
				if (borderStyle != value) {
					borderStyle = value;
					
					if (groupHeaderPainter != null) {
						groupHeaderPainter.UpdateTheme(value);
					}
					
					if (gradientBrush != null) {
						gradientBrush.UpdateTheme(value);
					}
					this.RefreshLayout(false);
				}
			}
		}		
		
		private Image GetBackImage()
		{
			// A selected group's background image overrides the control's own.
			if (activeGroup != null && activeGroup.BackgroundImage != null) {
				return activeGroup.BackgroundImage;
			} 
			else if (this.BackgroundImage != null) {
				return this.BackgroundImage;
			}

			return null;
		}
		
		private ImageDrawMode GetBackImageDrawMode()
		{
			// The draw mode follows whichever image GetBackImage picked.
			if (activeGroup != null && SelectedGroup.BackgroundImage != null)
				return activeGroup.BackGroundImageDrawMode;
			return imageDrawMode;
		}
		
		internal bool IsThemed(ThemedArea area)
		{
			// Both the global theme switch and the area's bit in themedAreas must be set.
			if (enableThemes && (themedAreas & area) != 0) {
				return true;
			}
			return false;
		}
		

		private bool EnableThemesInternal
		{
			get
			{
				return enableThemes;
			}
		}

		
		private void SetEnableThemes(bool newEnableThemes)
		{
			if (enableThemes != newEnableThemes) {
				enableThemes = newEnableThemes;
				this.RefreshLayout(false);
			}
		}

		/// <summary>
		///  Indicates the default percentage of the BlendColor to use with the ButtonBarFormatStyle objects associated with this ButtonBar.
		/// </summary>
		[DefaultValue(0.0f)]
		[Description("Indicates the default percentage of the BlendColor to use with the ButtonBarFormatStyle objects associated with this ButtonBar.")]
		public float DefaultBlend
		{
			get { 
				return defaultBlend; 
			}
			set {
				// Fraction from 0 to 1 inclusive, for example 0.25 for 25 %. Anything outside
				// throws.
				if (value < 0 || value > 1) {
					throw new ArgumentOutOfRangeException();
				}
				if (value != defaultBlend) {
					defaultBlend = value;
					Invalidate();
				}
			}
		}
		#endregion

		#region Overridden Methods
		/// <summary>
		/// Paints the ButtonBar
		/// </summary>
		/// <param name="e">A PaintEventArgs  that contains the event data</param>
		protected override void OnPaint(PaintEventArgs e)
		{
			long lastTime = DateTime.Now.Ticks;
			
			// Nothing to repaint for an empty clip.
			if (e.ClipRectangle == Rectangle.Empty)
				return;

			// Theme support is re-evaluated on every paint, so a system theme change takes effect
			// at the next repaint.
			if (themedAreas != 0 && ThemePainter.AreThemesActive(this.VisualStyle == VisualStyle.Office2003))
				SetEnableThemes(true);
			else
				SetEnableThemes(false);

			// The theme helper is created lazily from the first four images of internalImageList.
			// The same creation is repeated wherever it is first needed.
			if (scrollHelper == null && enableThemes) 
				scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1],
					internalImageList.Images[2], internalImageList.Images[3]);
				
			imgLocation = Point.Empty;
			this.PaintControl(e.Graphics, e.ClipRectangle, true);
			
			OnGroupMouseInvalidated();
			OnAfterPaint();
			
			lastTime = DateTime.Now.Ticks - lastTime;
		}
		
		/// <summary>
		/// A repaint draws every group in its own state; the group under the pointer gets its hover
		/// look back.
		/// </summary>
		private void OnGroupMouseInvalidated()
		{
			Point point = PointToClient(Cursor.Position);
			if (ClientRectangle.Contains(point) && !clientArea.Contains(point))
				SetFocusedGroup(this.GetGroupAt(point.X, point.Y));
		}

		/// <summary>
		/// The brushes DrawString kept during the paint are released once it is done.
		/// </summary>
		private void OnAfterPaint()
		{
			if (tempBrushDark != null)
			{
				tempBrushDark.Dispose();
				tempBrushDark = null;
			}
			if (tempBrushBright != null)
			{
				tempBrushBright.Dispose();
				tempBrushBright = null;
			}
			drawStringColor = Color.Empty;
		}

		/// <summary>
		/// Occurs when the component is resized. It invalidates certain areas so they will be repainted.
		/// </summary>
		/// <param name="e">An EventArgs that contains the data</param>
		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			this.RefreshLayout(false);
			// Forces the resized layout to paint immediately instead of waiting for the message
			// queue.
			Update();
		}
		
		/// <summary>
		/// Paints the background of the ButtonBar
		/// </summary>
		/// <param name="e">A PaintEventArgs  that contains the event data</param>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			// Do nothing.
		}
		#endregion

		#region Orientation of the button bar.

		/// <summary>
		/// Gets or sets a value indicating the orientation of the ButtonBar control.
		/// </summary>
		/// <value>
		/// A value indicating the orientation of the ButtonBar.
		/// </value>
		[DefaultValue(ButtonBarOrientation.Vertical)]
		[Description("Specifies the orientation of the ButtonBar control.")]
		public ButtonBarOrientation Orientation
		{
			get { 
				return orientation; 
			}
			set { 
				if (orientation != value) {
					orientation = value;
					// Unlike the GroupAppearance and BorderStyle setters, this does not check
					// groupHeaderPainter and gradientBrush for null, so both must exist before Orientation
					// changes.
					this.groupHeaderPainter.UpdateTheme(orientation);
					this.gradientBrush.UpdateTheme(orientation);
					this.RefreshLayout(true);
				}
			}
		}
		#endregion

		#region Internal functions

		internal void DrawString(Graphics g, System.Drawing.Color color, string s, Font f, StringFormat alignStringFormat, Rectangle rc, bool bDisabled, AlphaMode aii)
		{

			// Used for Disabled text.
			if (bDisabled)	{
				// The disabled path draws a single GrayText pass, then disposes and nulls
				// tempBrushDark. That forces the next enabled call to rebuild both cached brushes.
				tempBrushDark = PaintHelper.GetBrush(SystemColors.GrayText, alphaTransparency, aii);
				if (tempBrushDark != null)  {
					// Now draw the text.
					g.DrawString(s, f, tempBrushDark, rc, alignStringFormat);				
				}
				tempBrushDark.Dispose();
				tempBrushDark = null;
				return;
			}
			
			// Not Disabled.
			if (drawStringColor != color || tempBrushDark == null) {
				tempBrushBright = PaintHelper.GetBrush(ControlPaint.LightLight(color), alphaTransparency, aii);
				tempBrushDark = PaintHelper.GetBrush(ControlPaint.Dark(color, 0f), alphaTransparency, this.AlphaMode);
				drawStringColor = color;
			}

			if (!bDisabled && tempBrushBright != null && tempBrushDark != null) {
				// Light text first, then dark text one pixel up and left, so the light copy shows
				// as a highlight edge.
				g.DrawString(s, f, tempBrushBright, rc, alignStringFormat);

				// I move the rectangle's Rect 1 pixel UP-LEFT...
				rc.Offset(-1, -1);

				// Draw the string again with the tempBrushDark
				g.DrawString(s, f, tempBrushDark, rc, alignStringFormat);	
			}
		}
		#endregion

		#region Small Icons and LargeIcons properties

		/// <summary>
		/// Determines the size that images will have when drawing a group or an item in small icons view.
		/// </summary>
		/// <value>The size that images will have when drawing a group or an item in small icons view.</value>
		[Description("Determines the size that images will have when drawing a group or an item in small icons view.")]
		[Localizable(true)]
		public Size SmallImageSize
		{
			get
			{
				return customSmallImageSize;
			}

			set
			{
				if (customSmallImageSize != value)
				{
					customSmallImageSize = value;
					this.RefreshLayout(false);
				}
			}
		}


		/// <summary>
		/// Returns whether the customSmallImageSize property should be persisted at designtime.
		/// </summary>
		public bool ShouldSerializeSmallImageSize()
		{
			// Size.Empty is the default and is not persisted. ResetSmallImageSize restores it.
			return !customSmallImageSize.Equals(Size.Empty);
		}

		   
		/// <summary>
		/// Resets the customSmallImageSize property to its default value.
		/// </summary>
		public void ResetSmallImageSize()
		{
			SmallImageSize = Size.Empty;
		}
		   

		/// <summary>
		/// Determines the size that images will have when drawing an item in large icons view.
		/// </summary>
		/// <value>The size that images will have when drawing an item in large icons view.</value>
		[Description("Determines the size that images will have when drawing an item in large icons view.")]
		[Localizable(true)]
		public Size LargeImageSize
		{
			get
			{
				return largeImageSize;
			}

			set
			{
				if (largeImageSize != value)
				{
					largeImageSize = value;
					this.RefreshLayout(false);
				}
			}
		}

		/// <summary>
		/// Returns whether the LargeImageSize property should be persisted at designtime.
		/// </summary>
		public bool ShouldSerializeLargeImageSize()
		{
			return !largeImageSize.Equals(Size.Empty);
		}

	   
		/// <summary>
		/// Resets the LargeImageSize property to its default value.
		/// </summary>
		public void ResetLargeImageSize()
		{
			LargeImageSize = Size.Empty;
		}
		#endregion

		#region Internal methods
		internal void RaiseDrawButtonBarArea(DrawButtonBarAreaEventArgs e)
		{
			OnDrawButtonBarArea(e);
		}

		private ButtonBarFormatStyle GetFormatStyle(ButtonBarArea area, object o)
		{
			ButtonBarFormatStyle fmtLayoutStyle = groupsBackgroundFormatStyle;
			ButtonBarGroup group;
			ButtonBarFormatStyle fmtLayoutMain;
			ButtonBarFormatStyle fmtLayout;
			bool bEnabled;
			// Header styles are merged in order: control style, header style, the group's own
			// style, then the active style, but only when the header is hovered and both the group
			// and the control are enabled.
			if (area == ButtonBarArea.GroupHeader) {
				group = (ButtonBarGroup)o;
				fmtLayoutMain = null;
				fmtLayoutMain = fmtLayoutStyle.Merge(groupsFormatStyle);
				fmtLayout = fmtLayoutMain.Merge(group.FormatStyle);
				bEnabled = this.Enabled && group.Enabled;

				// Check if the mouse is over the group.
				if (group.state == ItemState.Focus || group.state == ItemState.SelectedFocus)
				{
					if (bEnabled != false)
						fmtLayout = fmtLayout.Merge(hoverGroupFormatStyle);
				}
				// Else just return the ButtonBarFormatStyle.
				return fmtLayout;
			}
			
			// We're reading an item or a group.
			ButtonBarGroup grp = null;
			ButtonBarItem btnItem = null;
			// Case item
			if (area == ButtonBarArea.Item) {
				btnItem = (ButtonBarItem)o;
				grp = btnItem.Group;
			} else { // Case group
				grp = (ButtonBarGroup)o;
			}

			// Set the ButtonBarFormatStyle.
			ButtonBarFormatStyle fmtLayoutMainItems = fmtLayoutStyle.Merge(itemsFormatStyle);
			fmtLayoutMainItems = fmtLayoutMainItems.Merge(grp.ItemsFormatStyle);

			if (area == ButtonBarArea.Item) {
				fmtLayoutMainItems = fmtLayoutMainItems.Merge(btnItem.FormatStyle);
				// Is it selected?
				if (btnItem.state == ItemState.Selected)
				{
					fmtLayoutMainItems = fmtLayoutMainItems.Merge(selectedItemFormatStyle);
				}
				else if (btnItem.state == ItemState.Focus)
				{
					fmtLayoutMainItems = fmtLayoutMainItems.Merge(hoverItemFormatStyle);
				}
				else if (btnItem.state == ItemState.SelectedFocus)	{
					fmtLayoutMainItems = fmtLayoutMainItems.Merge(selectedItemFormatStyle);
					fmtLayoutMainItems = fmtLayoutMainItems.Merge(hoverItemFormatStyle);
				}
				// Else just return the ButtonBarFormatStyle.
				return fmtLayoutMainItems;
			} else { // Member objects is a group.
				return fmtLayoutMainItems;
			}
		}

		internal Brush GetBrush(ButtonBarArea area, object obj)
		{
			if (area == ButtonBarArea.ButtonBar) {
				ButtonBarFormatStyle fmtLayoutStyleA = CreateDefaultFormatStyle();
				return fmtLayoutStyleA.GetBackBrush(clientArea);
			}

			if (area == ButtonBarArea.GroupHeader) {
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				ButtonBarGroup g = (ButtonBarGroup)obj;
				if (fmt != null)
					return fmt.GetBackBrush(g.Bounds);
			} else if (area == ButtonBarArea.Item) {
				ButtonBarItem item = (ButtonBarItem)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.GetBackBrush(item.Boundaries);
			} else {
				// The discarded cast checks obj's type and throws InvalidCastException when the
				// wrong object is passed for the area.
				_ = (ButtonBarGroup)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.GetBackBrush(clientArea);
			}
			return null;
		}

		internal Color GetControlColor(ButtonBarArea area, object obj)
		{
			if (area == ButtonBarArea.ButtonBar) {
				return BackColor;
			}
			if (area == ButtonBarArea.GroupHeader) {
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				_ = (ButtonBarGroup)obj;
				if (fmt != null)
					return fmt.BackColor;
			} else if (area == ButtonBarArea.Item) {
				_ = (ButtonBarItem)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.BackColor;
			} else {
				_ = (ButtonBarGroup)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.BackColor;
			}
			return Color.Empty;
		}

		internal Brush GetForeBrush(ButtonBarArea area, object obj)
		{
			ButtonBarFormatStyle fmtLayoutStyle = groupsBackgroundFormatStyle;
			if (area == ButtonBarArea.GroupHeader) {
				_ = (ButtonBarGroup)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.ForeBrush;
			}
			// Anything other than GroupHeader must be a ButtonBarItem, so GroupBackground throws
			// here.
			_ = (ButtonBarItem)obj;
			ButtonBarFormatStyle fmt2 = GetFormatStyle(area, obj);
			return fmt2.ForeBrush;
		}

		internal Color GetForeColor(ButtonBarArea area, object obj)
		{
			ButtonBarFormatStyle fmtLayoutStyle = groupsBackgroundFormatStyle;
			if (area == ButtonBarArea.GroupHeader) {
				_ = (ButtonBarGroup)obj;
				ButtonBarFormatStyle fmt = GetFormatStyle(area, obj);
				return fmt.ForeColor;
			}
			_ = (ButtonBarItem)obj;
			ButtonBarFormatStyle fmt2 = GetFormatStyle(area, obj);
			return fmt2.ForeColor;
		}

		internal void DrawAreaBackground(Graphics g, ButtonBarArea area, object obj)
		{
			if (area == ButtonBarArea.ButtonBar) {
				PaintControl(g, this.ClientRectangle, false);
				return;
			}

			ButtonBarFormatStyle fmtLayoutStyle = groupsBackgroundFormatStyle;
			ButtonBarGroup grp = null;
			ButtonBarItem itm = null;
			if (area == ButtonBarArea.Item) {
				itm = (ButtonBarItem)obj;
				grp = itm.Group;
			} else {
				grp = (ButtonBarGroup)obj;
			}
			if (area == ButtonBarArea.GroupHeader) {
				ButtonBarFormatStyle fmpLayoutVSGroup = null;
				fmpLayoutVSGroup = fmtLayoutStyle.Merge(groupsFormatStyle);
				ButtonBarFormatStyle fmtLayoutGroupHeader = fmpLayoutVSGroup.Merge(grp.FormatStyle);
				this.DrawGroup(g, grp, grp.Bounds, fmtLayoutGroupHeader, false);
				fmtLayoutGroupHeader.DisposeResources();
				fmpLayoutVSGroup.DisposeResources();
			} else {
				ButtonBarFormatStyle fmtLayoutMainItems = fmtLayoutStyle.Merge(itemsFormatStyle);
				fmtLayoutMainItems = fmtLayoutMainItems.Merge(grp.ItemsFormatStyle);
				if (area == ButtonBarArea.GroupBackground) {
					// The caller's clip is saved, the clip is narrowed to the items area, and the
					// saved clip is restored after painting.
					Region clipRegion = g.Clip;
					Region rgn = new Region(clientArea);
					g.Clip = rgn;
					// With the group work area shown, the painted rectangle is stretched to the
					// far edge of workArea along the bar's direction.
					if (activeGroupIsLast) {
						Rectangle rect = clientArea;
						if (orientation == ButtonBarOrientation.Horizontal) {
							rect.Width = workArea.Right - clientArea.Left;
						} else {
							rect.Height = workArea.Bottom - clientArea.Top;
						}
						rgn.Dispose();
						rgn = new Region(rect);
						g.Clip = rgn;
						this.DrawControlBackground(g, rect, fmtLayoutMainItems.GetBackBrush(rect), clientArea);
					} else {
						this.DrawControlBackground(g, clientArea, fmtLayoutMainItems.GetBackBrush(clientArea), clientArea);
					}
					g.Clip = clipRegion;
					if (rgn != null) {
						rgn.Dispose();
						rgn = null;
					}
				} else {
					ButtonBarFormatStyle fmtStyleItem = fmtLayoutMainItems.Merge(itm.FormatStyle);
					if (grp.View == ButtonBarView.SmallIcons) {
						DrawItem(g, itm, itm.Boundaries, fmtStyleItem, false);
					} else {
						PaintItem(g, itm, fmtStyleItem, false);
					}

					fmtStyleItem.DisposeResources();
				}
				fmtLayoutMainItems.DisposeResources();
			}
			fmtLayoutStyle.DisposeResources();
		}

		private void DrawGroup(Graphics g, ButtonBarGroup group, Rectangle rect, 
			ButtonBarFormatStyle fmtStyleHeader, bool drawText)
		{
			long lastTime = DateTime.Now.Ticks;

			VisualStyle gradientRenderingStyle = GetVisualStyle(ThemedArea.Groups);

			Rectangle brRTmp = rect;
			// Text rectangle, for example with rect = (0,0,100,24): Inflate gives (2,2,96,20),
			// then X += 2 and Width -= 2 give (4,2,94,20). That is a 4 px left inset and a 2 px
			// right inset.
			brRTmp.Inflate(-2, -2);
			
			brRTmp.X += 2; brRTmp.Width -= 2;

			bool isVerticalText = false;
			if (orientation == ButtonBarOrientation.Horizontal) {
				isVerticalText = true;
			}

			bool bChecked = false;
			bool bEnabled = group.Enabled && this.Enabled;
			bool paintWhite = false;
			float rotation = 90;
			GroupAppearance actualGroupAppearance = groupAppearance;
			ButtonBarFormatStyle actualFmtStyle = fmtStyleHeader;
			Rectangle rcText = Rectangle.Empty;
			// A hovered Light3D header is drawn as Standard unless the style is Office2003. A
			// selected header is painted white in non-Office2003 styles and checked in Office2003.
			if (group.state == ItemState.Focus) {
				bChecked = true;
				if ((groupAppearance == GroupAppearance.Light3D) && (gradientRenderingStyle != VisualStyle.Office2003)) {
					actualGroupAppearance = GroupAppearance.Standard;
				}
				actualFmtStyle = fmtStyleHeader.Merge(hoverGroupFormatStyle);
			} else if (group.state == ItemState.Selected || group.state == ItemState.SelectedFocus) {
				if (gradientRenderingStyle != VisualStyle.Office2003) {
					paintWhite = true;
				} else {
					bChecked = true;
					actualFmtStyle = fmtStyleHeader.Merge(hoverGroupFormatStyle);
				}
			}
			groupHeaderPainter.BackColor = actualFmtStyle.BackColor;
			BorderFlags borderFlags = BorderFlags.None;

			// && binds tighter than ||, so this reads (!bChecked && PopUp) || Flat || Office2003.
			// A hovered PopUp header falls to the else branch and gets all four borders, while
			// Flat and Office2003 headers always get the computed edge set.
			if (!bChecked && actualGroupAppearance == GroupAppearance.PopUp ||
				actualGroupAppearance == GroupAppearance.Flat || gradientRenderingStyle == VisualStyle.Office2003) {
				if (orientation == ButtonBarOrientation.Vertical) {
					if (group.index == 0 && BorderStyleInternal == BorderStyle.None) {
						borderFlags |= BorderFlags.Top;
					}

					if (BorderStyleInternal == BorderStyle.None) {
						borderFlags |= BorderFlags.Left;
					}

					if (rect.Top == clientArea.Bottom) {
						borderFlags |= BorderFlags.Top;
					}
					
					// Read as (not Flat && at the bottom) || not at the bottom. The bottom edge is
					// drawn everywhere except on a header touching the work area's bottom inside a
					// Flat border, where the control border already supplies that line.
					if (BorderStyleInternal != BorderStyle.Flat && rect.Bottom == workArea.Bottom ||
						rect.Bottom != workArea.Bottom) {
						borderFlags |= BorderFlags.Bottom;
					}

					// The right edge is drawn unless the header reaches the work area's right side
					// and the border is Flat or the style is Office2003.
					if (rect.Right != workArea.Right ||
						BorderStyleInternal != BorderStyle.Flat && gradientRenderingStyle != VisualStyle.Office2003) {
						borderFlags |= BorderFlags.Right;
					}
				} else {
					if (group.index == 0 && BorderStyleInternal == BorderStyle.None) {
						borderFlags |= BorderFlags.Left;
					}

					if (BorderStyleInternal == BorderStyle.None) {
						borderFlags |= BorderFlags.Bottom;
					}

					if (rect.Left == clientArea.Right) {
						borderFlags |= BorderFlags.Left;
					}
					
					if (BorderStyleInternal != BorderStyle.Flat && rect.Right == workArea.Right ||
						rect.Right != workArea.Right) {
						borderFlags |= BorderFlags.Right;
					}

					if (rect.Top == workArea.Top && this.BorderStyle == BorderStyle.None) {
						borderFlags |= BorderFlags.Top;
					}
				}

				// When group theming is on, no gradient is drawn here; DrawVSGroup paints the
				// whole header further down.
				if (IsThemed(ThemedArea.Groups) == false) {
					if (gradientRenderingStyle == VisualStyle.Office2003) {
						groupHeaderPainter.DrawGradient(g, rect, bChecked, paintWhite, GroupAppearance.Flat, borderFlags, actualFmtStyle);
					} else {
						groupHeaderPainter.DrawGradient(g, rect, bChecked, paintWhite, actualGroupAppearance, borderFlags, actualFmtStyle);
					}
				}
			} else {
				borderFlags = BorderFlags.All;
				if (IsThemed(ThemedArea.Groups) == false) {
					groupHeaderPainter.DrawGradient(g, rect, bChecked, paintWhite, actualGroupAppearance, borderFlags, actualFmtStyle);
				}
			}

			Image groupImg = GetGroupImage(group);
			Size sizImg;
			int imgHeight, imgWidth, imgTop, imgLeft;
			int imageIndex;
			if (groupImg != null || group.Icon != null) {
				sizImg = GetGroupImageSize(group);

				imgHeight = sizImg.Height;
				imgWidth = sizImg.Width;
				// Image is centered, for example: rect height 24 with a 16 px image gives imgTop =
				// rect.Top + 4.
				imgTop = (rect.Height - imgHeight) / 2 + rect.Top;
				imgLeft = (rect.Width - imgWidth) / 2;
				if (group.ImageAlignment == Alignment.Near) {
					if (!isVerticalText) {
						// Near: the image sits 5 px in from the left, and the text starts 4 px
						// after it.
						rcText = new Rectangle(rect.Left + 5, imgTop, imgWidth, imgHeight);
						brRTmp.X = rcText.Right + 4;
						brRTmp.Width -= rcText.Width + 9;
					} else {
						rcText = new Rectangle(imgLeft, rect.Top + 4, imgWidth, imgHeight);
						brRTmp.Y = rcText.Bottom + 4;
						brRTmp.Height -= rcText.Height + 8;
					}
				} else if (group.ImageAlignment == Alignment.Far) {
					if (!isVerticalText) {
						rcText = new Rectangle(rect.Right - imgWidth - 5, imgTop, imgWidth, imgHeight);
						brRTmp.Width -= rcText.Width + 9;
					} else {
						rcText = new Rectangle(imgLeft, rect.Bottom - imgHeight - 4, imgWidth, imgHeight);
						if (group.TextAlignment == Alignment.Far) {
							brRTmp.Height = rcText.Top - 4;
						}
						brRTmp.Height -= rcText.Height + 8;
					}
				} else {
					rcText = new Rectangle(imgLeft, imgTop, imgWidth, imgHeight);
				}

				if (IsThemed(ThemedArea.Groups) == false) {
					imageIndex = GetGroupImageIndex(group);
					PaintHelper.DrawImage(g, group.Icon, groupImg, imageIndex, this.smallImageList,
						bEnabled, rcText, fmtStyleHeader.BackColor);
				}
			}
			StringFormat alignStringFormat = new StringFormat();
			if (group.TextAlignment == Alignment.Near) {
				alignStringFormat.Alignment = StringAlignment.Near;
			} else if (group.TextAlignment == Alignment.Far) {
				alignStringFormat.Alignment = StringAlignment.Far;
			} else {
				alignStringFormat.Alignment = StringAlignment.Center;
			}
			// Header text stays on one line, centered vertically, and is cut with an ellipsis when
			// too long.
			alignStringFormat.FormatFlags |= StringFormatFlags.NoWrap;
			alignStringFormat.LineAlignment |= StringAlignment.Center;
			alignStringFormat.Trimming = StringTrimming.EllipsisCharacter;
			// Vertical unthemed text is handed to DrawGroupText and the method returns here.
			if (isVerticalText) {
				if (drawText) {
					alignStringFormat.FormatFlags = StringFormatFlags.DirectionVertical;
					rotation = 0;
					if (IsThemed(ThemedArea.Groups) == false) {
						this.PaintGroupText(g, group, brRTmp, alignStringFormat, actualFmtStyle);
						return;
					}
				}
			}

			Font f = actualFmtStyle.GetFont(this.Font);
			if (IsThemed(ThemedArea.Groups) == true) 
			{
				if (scrollHelper == null) {
					scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1],
						internalImageList.Images[2], internalImageList.Images[3]);
				}

				scrollHelper.DrawButton(g, rect, rcText, brRTmp, f,
					group.Text, bChecked, paintWhite, 
					groupImg, group.Icon ,bEnabled, alignStringFormat,
					actualFmtStyle.ForeBrush, rotation, drawText,
					gradientRenderingStyle, borderFlags);
				
				
				// Disabled themed text is drawn again one pixel right and down in the embossed
				// style.
				if (bEnabled == false) {
					if (drawText) {
						// Draw again with different colors.
						// I move the Rectangle 1 pixel RIGHT and 1 pixel DOWN
						brRTmp.Offset(1,1);
						DrawString(g, actualFmtStyle.BackColor, group.Text, f, alignStringFormat, brRTmp, false, actualFmtStyle.ForeColorAlphaMode);

					}			
				}
			} else {
				if (drawText) {
					if (bEnabled == true) {
						if (actualFmtStyle.ForeBrush != null) {
							g.DrawString(group.Text, f, actualFmtStyle.ForeBrush, brRTmp, alignStringFormat);
						}
					} else {
						brRTmp.Offset(1, 1);
						bool isFlatTheme = false;
						// A Flat appearance uses the single GrayText pass; other appearances use
						// the two-tone emboss.
						if (groupAppearance == GroupAppearance.Flat) {
							isFlatTheme = true;
						}
						DrawString(g, actualFmtStyle.BackColor, group.Text, f, alignStringFormat, brRTmp, isFlatTheme, actualFmtStyle.ForeColorAlphaMode);
					}
				}
			}

			alignStringFormat.Dispose();
			alignStringFormat = null;

			lastTime = DateTime.Now.Ticks - lastTime;
		}
		
		private void RefreshGroupArea(ButtonBarItem item) 
		{
			if (activeGroup != null) {
				// Draw the group's items again.
				Invalidate(item.Boundaries);

				// In LargeIcons view the text rectangle is invalidated on its own, not assumed to
				// be inside RectangleInner.
				if (activeGroup.View == ButtonBarView.LargeIcons) {
					// Draw the group's inner items again
					Invalidate(item.TextBounds);
				}
				Update();
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the image of the items should be painted with 
		/// a shadow when the mouse hovers over them. The default is false.
		/// </summary>
		[Description("Indicates whether the image of the items should be painted with a shadow when the mouse hovers over them.")]
		[DefaultValue(false)]
		public bool ShadowOnHover 
		{ 
			get {
				return shadowOnHover;
			}
			set { 
				// No repaint is requested; the new value shows the next time items are painted.
				if (value != shadowOnHover) {
					shadowOnHover = value;
				}
			}
		}
		#endregion

		public ButtonBarLayout FindLayout(string key)
		{
			return FindLayout(Layouts, key);
		}
		private ButtonBarLayout FindLayout(ButtonBarLayoutCollection o, string key)
		{
			// Depth-first with each parent checked before its children. Keys match
			// case-insensitively under the invariant culture, and the first match wins; null when
			// none matches.
			foreach (ButtonBarLayout i in o)
			{
				if (String.Compare(i.Key, key, true, CultureInfo.InvariantCulture) == 0)
					return i;

				ButtonBarLayout j = FindLayout(i.ChildLayouts, key);
				if (j != null)
					return j;
			}
			return null;
		}

		internal void DrawControlBackground(Graphics g, Rectangle rect, Rectangle workArea) 
		{
			if (IsThemed(ThemedArea.Background)) {
				this.DrawControlBackground(g, rect, null, workArea);
				return;
			} 
			// Without a selected group the unthemed background is not painted at all.
			if (activeGroup == null)
				return;
			
			ButtonBarFormatStyle groupsBackgroundFormatStyle = this.groupsBackgroundFormatStyle;
			// Background style chain: control style, GroupsBackgroundFormatStyle, then the
			// selected group's BackgroundFormatStyle.
			ButtonBarFormatStyle fmtGroup = groupsBackgroundFormatStyle.Merge(GroupsBackgroundFormatStyle);
			ButtonBarFormatStyle fmtSelectedGroup = fmtGroup.Merge(SelectedGroup.BackgroundFormatStyle);

			this.DrawControlBackground(g, rect, fmtSelectedGroup.GetBackBrush(rect), workArea);
		}

		private void DrawControlBackground(Graphics g, Rectangle rect, Brush bkgnd, Rectangle workArea) 
		{
			if (IsThemed(ThemedArea.Background)) {
				// Only the overlap of rect and workArea is filled. An empty overlap paints
				// nothing.
				Rectangle r = Rectangle.Intersect(workArea, rect);
				if (r.Width == 0 || r.Height == 0) {
					return;
				}

				if (scrollHelper == null) {
					scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1],
						internalImageList.Images[2], internalImageList.Images[3]);
				}
				VisualStyle vsStyleBackground = GetVisualStyle(ThemedArea.Background);

				float rot = 0;
				if (orientation == ButtonBarOrientation.Horizontal) {
					rot = 90;
				}
				
				// The gradient uses the workArea field, not the parameter, so it always spans the
				// whole work area and partial repaints continue the same gradient.
				Brush gradientColorBrush = scrollHelper.CreateBackgroundBrush(this.workArea, vsStyleBackground, rot);
				if (gradientColorBrush != null) {
					g.FillRectangle(gradientColorBrush, r);
					gradientColorBrush.Dispose();
					gradientColorBrush = null;
				}
			} else {
				Rectangle r = Rectangle.Intersect(workArea, rect);
				if (r.Width == 0 || r.Height == 0) {
					return;
				}
				if (bkgnd != null) {
					g.FillRectangle(bkgnd, r);
				}

				// Now paint the image
				Image img = GetBackImage();
				ImageDrawMode drawMode = GetBackImageDrawMode();
				if (img != null) {
					// The image is positioned against the full rect, not the clipped overlap, so
					// each partial repaint places it in the same spot.
					switch (drawMode)	{
					case ImageDrawMode.Centered:
						DrawCenter(g, img, rect, r);
						break;
					case ImageDrawMode.Stretched:
						DrawStretch(g, img, rect, r);
						break;
					case ImageDrawMode.Tiled: 
						DrawTile(g, img, rect, r);
						break;
					}
				}
			}
		}

		private void DrawTile(Graphics g, Image i, Rectangle rect, Rectangle rc)
		{
			int posX = rect.X;
			int posY = rect.Y;
			
			// Tiles start at the rect origin, row by row. A 32×32 image in a 100×70 rect gives 4
			// columns × 3 rows, and the last row and column are cut by the clip.
			while (posY < rect.Bottom) {
				while (posX < rect.Right) {
					Rectangle imgSrc = new Rectangle(posX, posY, i.Width, i.Height);
					g.DrawImage(i, imgSrc, 0, 0, i.Width, i.Height, GraphicsUnit.Pixel);
					posX += i.Width;
				}
				posX = rect.X;
				posY += i.Height;
			}
		}

		private void DrawCenter(Graphics g, Image i, Rectangle rect, Rectangle rc)
		{
			// For example, a 200 px wide rect with a 50 px image gives posX = rect.X + 75. An
			// image larger than rect gets a negative offset and overhangs evenly on both sides.
			int posX = rect.X + (rect.Width - i.Width) / 2;
			int posY = rect.Y + (rect.Height - i.Height) / 2;
			
			g.DrawImage(i, 
				new Rectangle(posX, posY, i.Width, i.Height), 
				0, 0, i.Width, i.Height, GraphicsUnit.Pixel);
		}

		private void DrawStretch(Graphics g, Image i, Rectangle rect, Rectangle rc)
		{
			// Scaled to fill rect exactly, without keeping the aspect ratio.
			g.DrawImage(i, rect, 0, 0, i.Width, i.Height, GraphicsUnit.Pixel);
		}
		#region Events
		/// <summary>
		/// Event fired when a new ButtonBarGroup is about to be selected by either a programmatic modification or user interaction.
		/// </summary>
		[Description("Event fired when a new ButtonBarGroup is about to be selected by either a programmatic modification or user interaction.")]
		public event GroupCancelEventHandler SelectingGroup
		{
			add {
				Events.AddHandler(SelectingGroupEvent, value);
			}
			remove {
				Events.RemoveHandler(SelectingGroupEvent, value);
			}
		}

		/// <summary>
		/// Raises the SelectingGroup event.
		/// </summary>
		/// <param name="e">A GroupCancelEventArgs  that contains the event data</param>
		protected virtual void OnSelectingGroup(GroupCancelEventArgs e) {
			// Handlers run synchronously, so a Cancel set by any handler is seen by the
			// SelectedGroup setter before it changes anything.
			GroupCancelEventHandler handler = Events[SelectingGroupEvent] as GroupCancelEventHandler;
			if (handler != null) handler(this, e);
		}

		/// <summary>
		/// Event fired when a new ButtonBarGroup is selected by either a programmatic modification or user interaction.
		/// </summary>
		[Description("Event fired when a new ButtonBarGroup is selected by either a programmatic modification or user interaction.")]
		public event EventHandler GroupSelected
		{
			add {
				Events.AddHandler(GroupSelectedEvent, value);
			}
			remove {
				Events.RemoveHandler(GroupSelectedEvent, value);
			}
		}

		/// <summary>
		/// Raises the GroupSelected event.
		/// </summary>
		/// <param name="e">An EventArgs  that contains the event data</param>
		protected virtual void OnGroupSelected(EventArgs e) {
			EventHandler handler = Events[GroupSelectedEvent] as EventHandler;
			if (handler != null) handler(this, e);
		}

		/// <summary>
		/// Event fired when a new ButtonBarItem is about to be selected by either a programmatic modification or user interaction.
		/// </summary>
		[Description("Event fired when a new ButtonBarItem is about to be selected by either a programmatic modification or user interaction.")]
		public event ItemCancelEventHandler SelectingItem
		{
			add {
				Events.AddHandler(SelectingSwitchEvent, value);
			}
			remove {
				Events.RemoveHandler(SelectingSwitchEvent, value);
			}
		}

		/// <summary>
		/// Raises the SelectingItem event.
		/// </summary>
		/// <param name="e">An ItemCancelEventArgs  that contains the event data</param>
		protected virtual void OnSelectingItem(ItemCancelEventArgs e) {
			ItemCancelEventHandler handler = Events[SelectingSwitchEvent] as ItemCancelEventHandler;
			if (handler != null) handler(this, e);
		}

		/// <summary>
		/// Event fired when a new ButtonBarItem is selected by either a programmatic modification or user interaction.
		/// </summary>
		[Description("Event fired when a new ButtonBarItem is selected by either a programmatic modification or user interaction.")]
		public event EventHandler ItemSelected
		{
			add {
				Events.AddHandler(SelectedSwitchEvent, value);
			}
			remove {
				Events.RemoveHandler(SelectedSwitchEvent, value);
			}
		}

		/// <summary>
		/// Raises the ItemSelected event.
		/// </summary>
		/// <param name="e">An EventArgs  that contains the event data</param>
		protected virtual void OnItemSelected(EventArgs e) {
			EventHandler handler = Events[SelectedSwitchEvent] as EventHandler;
			if (handler != null) handler(this, e);
		}

		/// <summary>
		/// Event fired when the user clicks on a ButtonBarItem.
		/// </summary>
		[Description("Event fired when the user clicks on a ButtonBarItem.")]
		public event ItemEventHandler ItemClick {
			add {
				Events.AddHandler(ClickSwitchEvent, value);
			}
			remove {
				Events.RemoveHandler(ClickSwitchEvent, value);
			}
		}

		/// <summary>
		/// Raises the ItemClick event.
		/// </summary>
		/// <param name="e">An ItemEventArgs  that contains the event data</param>
		protected virtual void OnItemClick(ItemEventArgs e) {
			ItemEventHandler handler = Events[ClickSwitchEvent] as ItemEventHandler;
			if (handler != null) handler(this, e);
		}
		

        /// <summary>
		/// Event fired when the user clicks on a ButtonBarGroup.
		/// </summary>
		[Description("Event fired when the user clicks on a ButtonBarGroup.")]
		public event GroupEventHandler GroupClick {
			add {
                Events.AddHandler(ClickSwitchGroupEvent, value);
			}
			remove {                
                Events.RemoveHandler(ClickSwitchGroupEvent, value);
			}
		}


		#endregion
	}
}
