using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Security.Permissions;
using System.Windows.Forms;
using Janus.Windows.Common.Layouts;
using Janus.Windows.ButtonBar.Design;
using Janus.Windows.Common;
namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents a specialized menu control composed from groups that can contain buttons and controls.
	/// </summary>
	public partial class ButtonBar : Control, System.ComponentModel.ISupportInitialize, IJanusXmlLayoutsSupport, IButtonBarOwner,IJanusControl
	{
		#region  Private members.

		private void LoadLayout(JanusLayoutReader reader)
		{
			// Every value is read under the key SerializeLayout writes it with, and a missing one
			// takes the value SerializeLayout compares against. Most go straight into backing
			// fields without running property setters; the single RefreshLayout(true) at the end brings the
			// display up to date. BackColor, VisualStyle, BackgroundImage, Font and
			// ScrollLocation go through their properties.
			this.BackColor = (Color)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"),typeof(Color),SystemColors.Control);
			this.blendColor = (Color)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"),typeof(Color),SystemColors.Window);
			this.customDropLineColor = (Color)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓛᓘᓙᒵᓒᓗᓎᒬᓘᓕᓘᓛ"),typeof(Color),Color.Red);
			this.flatBorderColor = (Color)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒯᓕᓊᓝᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"),typeof(Color),SystemColors.ControlDark);

			// The existing style objects are handed over instead of being replaced by assignment.
			this.ResetAndDeserializeFormatStyle(reader,global::b.a("ᒰᓛᓘᓞᓙᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"),this.GroupsFormatStyle);
			this.ResetAndDeserializeFormatStyle(reader,global::b.a("ᒱᓘᓟᓎᓛᒲᓝᓎᓖᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"),this.HoverItemFormatStyle);
			this.ResetAndDeserializeFormatStyle(reader,global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"),this.ItemsFormatStyle);
			this.ResetAndDeserializeFormatStyle(reader,global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓝᓎᓖᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"),this.SelectedItemFormatStyle);
			this.ResetAndDeserializeFormatStyle(reader,global::b.a("ᒰᓛᓘᓞᓙᓜᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"),this.GroupsBackgroundFormatStyle);

			this.largeImageSize = (Size)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒵᓊᓛᓐᓎᒲᓖᓊᓐᓎᒼᓒᓣᓎ"),typeof(Size),Size.Empty);
			this.customSmallImageSize = (Size)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒼᓖᓊᓕᓕᒲᓖᓊᓐᓎᒼᓒᓣᓎ"),typeof(Size),Size.Empty);
			reader.DeserializeObject(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), this.VisualStyleAreas);
			this.VisualStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"),typeof(VisualStyle),VisualStyle.Standard);

			this.allowDragGroups = (bool)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒪᓕᓕᓘᓠᒭᓛᓊᓐᒰᓛᓘᓞᓙᓜ"),typeof(bool),true);
			this.alphaTransparency = (int)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒪᓕᓙᓑᓊ"),typeof(int),255);
			this.alphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒪᓕᓙᓑᓊᒶᓘᓍᓎ"),typeof(AlphaMode),AlphaMode.Opaque);
			this.backgroundAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"),typeof(AlphaMode),AlphaMode.Empty);
			this.BackgroundImage = (Image)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"),typeof(Image),null);
			this.imageDrawMode = (ImageDrawMode)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"),typeof(ImageDrawMode),ImageDrawMode.Stretched);
			this.borderStyle = (BorderStyle)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"),typeof(BorderStyle),BorderStyle.None);
			this.imageDepth = (float)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"),typeof(float),0f);
			this.defaultGroupImageIndex = (int)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒰᓛᓘᓞᓙᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"),typeof(int),-1);
			this.defaultItemLargeImageIndex = (int)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᒵᓊᓛᓐᓎᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"),typeof(int),-1);
			this.defaultItemSmallImageIndex = (int)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᒼᓖᓊᓕᓕᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"),typeof(int),-1);
			this.dragAppearance = (DragMode)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓛᓊᓐᒶᓘᓍᓎ"),typeof(DragMode),DragMode.Automatic);
			this.dragStyle = (DragStyle)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒭᓛᓊᓐᒼᓝᓢᓕᓎ"),typeof(DragStyle),DragStyle.DropLine);
			this.Font = (Font)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒯᓘᓗᓝ"),typeof(System.Drawing.Font),Control.DefaultFont);
			this.fontAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"),typeof(AlphaMode),AlphaMode.Empty);
			this.groupAppearance = (GroupAppearance)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒰᓛᓘᓞᓙᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"),typeof(GroupAppearance),GroupAppearance.Flat);

			// Deserialize Groups
			PropertyValue groupsProperty = reader[global::b.a("ᒰᓛᓘᓞᓙᓜ")];
			// The old collection is emptied before a new one replaces it. Code still holding the
			// old collection sees it empty, not stale groups.
			this.groups.Clear(); // Clear previous values.
			this.groups = new ButtonBarGroupCollection(this);
						
			// With no groups entry in the stream the control ends up with no groups.
			if (groupsProperty != null)
				groupsProperty.DeserializeObject(this.groups);

			this.headerGroupVisible = (bool)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒿᓒᓜᓒᓋᓕᓎ"),typeof(bool),true);
			this.itemAppearance = (ItemAppearance)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒲᓝᓎᓖᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"),typeof(ItemAppearance),ItemAppearance.Flat);
			this.keepSelection = (bool)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒴᓎᓎᓙᒼᓎᓕᓎᓌᓝᓒᓘᓗ"),typeof(bool),true);
			this.orientation = (ButtonBarOrientation)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒸᓛᓒᓎᓗᓝᓊᓝᓒᓘᓗ"),typeof(ButtonBarOrientation),ButtonBarOrientation.Vertical);
			this.ownerDrawnArea = (OwnerDrawnArea)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒸᓠᓗᓎᓛᒭᓛᓊᓠᓗᒪᓛᓎᓊ"),typeof(OwnerDrawnArea),OwnerDrawnArea.None);
			this.ScrollLocation = (ScrollLocation)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒼᓌᓛᓘᓕᓕᒵᓘᓌᓊᓝᓒᓘᓗ"),typeof(ScrollLocation),ScrollLocation.None);
			this.selectionArea = (SelectionArea)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒼᓎᓕᓎᓌᓝᓒᓘᓗᒪᓛᓎᓊ"),typeof(SelectionArea),SelectionArea.FullItem);
			this.shadowOnHover = (bool)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒼᓑᓊᓍᓘᓠᒸᓗᒱᓘᓟᓎᓛ"),typeof(bool),false);
			this.showToolTips = (bool)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒼᓑᓘᓠᒽᓘᓘᓕᒽᓒᓙᓜ"),typeof(bool),true);
			this.themedAreas = (ThemedArea)JanusLayoutReader.GetPropertyValue(reader,global::b.a("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"),typeof(ThemedArea),ThemedArea.All);
			// Runs once, after every field has been read.
			this.RefreshLayout(true);
		}
		#endregion
		/// <summary>
		/// We serialize the layout as a 
		/// string datatype embedded in a PropertyValue object.
		/// </summary>
		internal void SaveLayoutProperty(JanusLayoutWriter writer)
		{
			this.SerializeLayout(writer);
			
		}
		
		/// <summary>
		/// We read the layout from its 
		/// string format embedded in a PropertyValue object.
		/// </summary>
		internal void LoadLayoutProperty(JanusLayoutReader reader)
		{
			this.LoadLayout(reader);
		}
		public void LoadLayoutFile(Stream stream) 
		{
			JanusLayoutReader reader = JanusLayoutReader.FromStream(stream);

			// A stream without a ButtonBarControl entry leaves the control unchanged.
			PropertyValue control = reader["ButtonBarControl"];
						
			if (control != null)
			{
				// CurrentLayout is cleared before the properties are loaded. It is set again only
				// after the layouts collection has been rebuilt.
				this.CurrentLayout = null;
				JanusLayoutReader r = control.GetLayoutReader();
				
				this.LoadLayoutProperty(r);				

				// Deserialize layouts
				this.layouts.Clear();
				control = r[global::b.a("ᒵᓊᓢᓘᓞᓝᓜ")];
				if (control != null) control.DeserializeObject(this.layouts); 
				ButtonBarLayout buttonBarLayout = this.layouts.GetCurrentLayout();
				// OnLayoutLoad is called only in the branch where the stream names no current
				// layout.
				if (buttonBarLayout != null) {
					this.CurrentLayout = buttonBarLayout;
				} else {
					this.CurrentLayout = null;
					this.OnLayoutLoad(EventArgs.Empty);
				}
			}
		}
		public void SaveLayoutFile(Stream stream) 
		{
			// The active layout is refreshed before the control is written, so the saved layouts
			// match the control's state at save time.
			if (this.currentLayout != null) {
				this.currentLayout.Update();
			}

			PropertyValue pv = new PropertyValue("ButtonBarControl", this);
			// The assembly-qualified type name stored with the data; it must name this type and
			// its assembly.
			pv.LayoutType = "Janus.Windows.ButtonBar.ButtonBar, Janus.Windows.ButtonBar.v2";
			
			JanusLayoutWriter w = new JanusLayoutWriter(pv, true);
			w.FillStream(stream);
		}
		private void InitializeCompontents()
		{
			// initialize images
			this.internalImageList.Images.Clear();
			Image imageNavyBlue = PaintHelper.getImageVS2003("NavyImage.bmp");
			Image imageSilver = PaintHelper.getImageVS2003("SilverImage.bmp");
			Image imageOlive = PaintHelper.getImageVS2003("OliveImage.bmp");
			Image imageRoyal = PaintHelper.getImageVS2003("RoyalImage.bmp");
			// Images that cannot be found are skipped, so the indexes of the following images in
			// internalImageList move down.
			if (imageNavyBlue != null) internalImageList.Images.Add(imageNavyBlue);
			if (imageSilver != null) internalImageList.Images.Add(imageSilver);
			if (imageOlive != null) internalImageList.Images.Add(imageOlive);
			if (imageRoyal != null) internalImageList.Images.Add(imageRoyal);
			
			this.visualStyleAreas = new ButtonBarVisualStyleAreas(this);
			this.groups = new ButtonBarGroupCollection(this);
			this.borderStyle = BorderStyle.Light3D;
			this.layouts = new ButtonBarLayoutCollection (this);
			
			// The header and body groups below take orientation, appearance, border style and
			// header color when they are constructed. These fields must therefore be set before
			// that point.
			this.InitializeDefaults();
			this.RefreshLayout(true);
			this.previousSelItem = null;
			this.previousSelRect = Rectangle.Empty;
			this.primaryHelper = new ScrollButton(this, -1, this.orientation, this.GroupAppearance, this.borderStyle, this.headerBackColor ,this.internalImageList);
			this.secondaryHelper = new ScrollButton(this, 1, this.orientation, this.GroupAppearance, this.borderStyle, this.headerBackColor, this.internalImageList);
			// The header group's scroll button scrolls up, and the body group's scroll button
			// scrolls down.
			this.primaryHelper.ScrollClick+=new EventHandler(HeaderGroup_Click);
			this.secondaryHelper.Visible = true;
			this.primaryHelper.Visible = true;
			this.secondaryHelper.Bounds = Rectangle.Empty;
			this.primaryHelper.Bounds = Rectangle.Empty;
			this.secondaryHelper.ScrollClick += new EventHandler(BodyGroup_Click);
			this.groupsBackgroundFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.GroupBackground);
			this.groupsFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.Groups);
			this.itemsFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.Items);
			this.hoverItemFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.Hot);
			this.hoverGroupFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.Hot);
			this.selectedItemFormatStyle = new ButtonBarFormatStyle(this,PredefinedStyle.Selected);
			// Both groups share the same hover style instance, so changing it affects both.
			this.secondaryHelper.FormatStyle = this.hoverItemFormatStyle;
			this.primaryHelper.FormatStyle = this.hoverItemFormatStyle;


			this.Controls.Add(this.primaryHelper);
			this.Controls.Add(this.secondaryHelper);
			
			// Where the two groups overlap, the body group is drawn on top.
			this.secondaryHelper.BringToFront();

			this.ScrollLocation = ScrollLocation.ItemsLevel;

		}
		
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The components container owns timer and internalImageList, so disposing it disposes
			// both.
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose( disposing );
		}
		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.timer = new System.Windows.Forms.Timer(this.components);
			this.internalImageList = new System.Windows.Forms.ImageList(this.components);
			this.editTextBox = new System.Windows.Forms.TextBox();
			this.timer.Tick += new System.EventHandler(this.ScrollTimer_Tick);
			// 
			// internalImageList
			// 
			this.internalImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.internalImageList.ImageSize = new System.Drawing.Size(15, 15);
			this.internalImageList.TransparentColor = System.Drawing.Color.Magenta;
			// 
			// editTextBox
			// 
			this.editTextBox.AutoSize = false;
			this.editTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.editTextBox.Location = new System.Drawing.Point(230, 17);
			this.editTextBox.Multiline = true;
			this.editTextBox.Name = "editTextBox";
			this.editTextBox.Size = new System.Drawing.Size(0, 0);
			this.editTextBox.TabIndex = 0;
			this.editTextBox.Text = "";
			this.editTextBox.Leave+=new EventHandler(txtItem_Leave);
			
		}
		#endregion
		#region Methods

		/// <summary>
		/// The settings the scroll buttons are made with: a vertical bar of Light3D groups with
		/// dark headers.
		/// </summary>
		private void InitializeDefaults()
		{
			this.orientation = ButtonBarOrientation.Vertical;
			this.groupAppearance = GroupAppearance.Light3D;
			this.headerBackColor = SystemColors.ControlDark;
		}

		/// <summary>
		/// Ends the scroll step under way: what it moved is painted before the next step starts.
		/// </summary>
		private void EndScroll(object sender, EventArgs e)
		{
			this.Update();
		}

		#region ScrollTimer_Tick

		/// <summary>
		/// The timer serves two purposes. While a scroll is in progress each tick ends the current
		/// step and starts the next one in the same direction. Otherwise, when the pointer is over
		/// an enabled group (groupSwitchPending), the tick opens that group.
		/// </summary>
		private void ScrollTimer_Tick(object sender, EventArgs e)
		{
			if (autoScrolling) {
				this.EndScroll(null, null);
				if (this.autoScrollingUp) {
					this.UpScroll();
				} else if (this.autoScrollingDown) {
					this.Updationgroups();
				}				
			} else {			   
				if ((groupSwitchPending) &&(this.dragTargetGroup.Enabled))
				{
					this.timer.Start();
					this.firstVisibleItem = null;
					this.SelectedItem = null;
					// The group is fully initialized only on the first open, with a non-empty
					// group area and no unfold effect. In every other case it is just made the
					// selected group.
					if (!hasContainerGroups
						&&this.clientArea.Height>0
						&&this.clientArea.Width>0
						&&this.unfoldEffect == UnfoldEffect.None)
						this.InitializeGroup(this.dragTargetGroup);
					else
						this.SelectedGroup = this.dragTargetGroup;
					this.Update();
					this.timer.Stop();
					this.timer.Dispose();

					// The hover state is reset so the next tick does not open the same group
					// again; -1 marks no pending index.
					this.groupSwitchPending = false;
					this.dragTargetGroup = null;
					this.dropButtonIndex = -1;			
					this.timer.Stop();
					this.timer.Dispose();
				}
			}
		}
		#endregion
		#region SetButtonBarStyle

		/// <summary>
		/// Sets up the formatting styles of the items and groups for a specified Extended ButtonBar style.
		/// </summary>
		/// <param name="style">Specifies the style for the extended button bar.</param>
		public void SetButtonBarStyle(ButtonBarStyle style)
		{
			// Values cast from integers that are not defined in ButtonBarStyle are rejected before
			// any state changes.
			if (!Enum.IsDefined(typeof(Janus.Windows.ButtonBar.ButtonBarStyle), style)) throw new InvalidEnumArgumentException();
			// Reset the default formatting styles for the items and groups.
			this.ResetItemsFormatStyle();
			this.ResetGroupsFormatStyle();
			this.ResetHoverGroupFormatStyle();
			this.ResetHoverItemFormatStyle();
			this.ResetSelectedItemFormatStyle();
			this.ResetGroupsBackgroundFormatStyle();

			this.ForeColor = SystemColors.ControlText;

			this.fontAlphaMode = AlphaMode.Empty;
			this.backgroundAlphaMode = AlphaMode.Empty;
			this.ResetBlendColor();
			
			this.style = style;
			// Only the Office2003 style uses the Office2003 visual style; every other style falls
			// back to Standard.
			if (style == ButtonBarStyle.Office2003) 
			{
				this.visualStyle = VisualStyle.Office2003;
			} 
			else 
			{
				this.visualStyle = VisualStyle.Standard;
			}
			
			// SetCommonStyle runs first, then the style-specific method. The second call may
			// overwrite what the first set, such as DragStyle or HeaderGroupVisible.
			switch (style)
			{
				case ButtonBarStyle.Office2000:
					SetCommonStyle(ButtonBarView.LargeIcons, Alignment.Center, style);
					SetOffice2000Style();
					break;
				case ButtonBarStyle.OfficeXP:
					SetCommonStyle(ButtonBarView.LargeIcons, Alignment.Center, style); 
					SetOfficeXPStyle();
					break;
				case ButtonBarStyle.OutlookExpress:
					SetCommonStyle(ButtonBarView.LargeIcons, Alignment.Center, style);
					SetOutlookExpressStyle();
					break;
				case ButtonBarStyle.VisualStudio:
					SetCommonStyle(ButtonBarView.SmallIcons, Alignment.Near, style);
					SetVisualStudioStyle(); 
					break;
				case ButtonBarStyle.CommonDialog:
					SetCommonStyle(ButtonBarView.LargeIcons, Alignment.Center, style); 
					SetCommonDialogStyle();
					break;
				case ButtonBarStyle.Office2003:
					SetCommonStyle(ButtonBarView.LargeIcons, Alignment.Center, style); 
					SetOffice2003Style(); 
					break;
			}
			// Runs for every style, after the style-specific settings.
			this.GroupsBackgroundFormatStyle.ApplyButtonBarStyle(style);
			this.RefreshLayout(false);
		}

		/// <summary>
		/// Resets the control, every group and every item to shared defaults. Groups take the given
		/// view and text alignment, while items always get Near alignment.
		/// </summary>
		private void SetCommonStyle(ButtonBarView view, Alignment alignment, ButtonBarStyle style)
		{
			this.GroupAppearance = GroupAppearance.Light3D;
			this.HeaderGroupVisible = true;
			this.BorderStyle = BorderStyle.Light3D;
			// Reset the default formatting styles for the items and groups.
			this.ResetGroupsFormatStyle();
			this.ResetHoverGroupFormatStyle();
			this.ResetHoverItemFormatStyle();
			this.ResetItemsFormatStyle();
			this.ResetSelectedItemFormatStyle();
			this.ResetBlendColor();
			this.alphaTransparency = -1;
			this.ForeColor = SystemColors.ControlText;
			this.DragStyle = DragStyle.DropLine;

			foreach (ButtonBarGroup group in this.groups)
			{
				group.View = view;
				group.ImageAlignment = Alignment.Near;
				group.TextAlignment = alignment;
				group.ResetFormatStyle();
				group.ResetItemsFormatStyle();
				group.ResetBackgroundFormatStyle();

				foreach (ButtonBarItem item in group.Items)
				{
					item.ImageAlignment = Alignment.Near;
					item.TextAlignment = Alignment.Near;
					item.ResetFormatStyle();
				}
			}
		}
		#region SetVisualStudioStyle

		/// <summary>
		/// The only style method that also calls RefreshLayout(true) itself, before the caller's
		/// RefreshLayout(false).
		/// </summary>
		private void SetVisualStudioStyle()
		{
			this.dragStyle = DragStyle.InvertedRect;
			this.ScrollLocation = ScrollLocation.GroupsLevel;

			this.KeepSelection = true;
			this.itemAppearance = ItemAppearance.PopUp;
			this.selectionArea = SelectionArea.FullItem;
			this.SelectedItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.VisualStudio);
			this.selectIndexOnMouseMove = false;
			this.RefreshLayout(true);
		}
		#endregion
		#region SetOutlookExpressStyle

		private void SetOutlookExpressStyle()
		{
			this.ScrollLocation = ScrollLocation.ItemsLevel;

			this.KeepSelection = true;
			this.selectionArea = SelectionArea.FullItem;
			this.itemAppearance = ItemAppearance.PopUp;
			this.selectIndexOnMouseMove = false;
		}
		#endregion

		#region SetOffice2000Style

		private void SetOffice2000Style()
		{
			this.ScrollLocation = ScrollLocation.ItemsLevel;
			this.KeepSelection = false;
			this.selectionArea = SelectionArea.Image;
			this.itemAppearance = ItemAppearance.PopUp;
			this.itemAppearance = ItemAppearance.PopUp;
			this.selectIndexOnMouseMove = false;
		}
		#endregion

		#region SetOfficeXPStyle

		private void SetOfficeXPStyle()
		{
			this.ScrollLocation = ScrollLocation.ItemsLevel;
			this.KeepSelection = false;
			this.selectionArea = SelectionArea.Image;
			this.itemAppearance = ItemAppearance.Flat;
			this.SelectedItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.OfficeXP);
			this.HoverItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.OfficeXP);
			this.selectIndexOnMouseMove = true;
		}
		#endregion

		#region SetOffice2003Style

		private void SetOffice2003Style()
		{
			this.ScrollLocation = ScrollLocation.ItemsLevel;
			this.KeepSelection = true;
			this.selectionArea = SelectionArea.Image;
			this.selectIndexOnMouseMove = true;
			this.itemAppearance = ItemAppearance.Flat;
			this.SelectedItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
			this.HoverItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
			this.GroupsFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
			this.hoverItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
		}

		#endregion
		#region SetCommonDialogStyle

		private void SetCommonDialogStyle()
		{
			// Overrides the visible header group set by SetCommonStyle.
			this.HeaderGroupVisible = false;
			this.ScrollLocation = ScrollLocation.ItemsLevel;
			this.KeepSelection = true;
			this.selectionArea = SelectionArea.FullItem;
			this.itemAppearance = ItemAppearance.Flat;
			this.SelectedItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.CommonDialog);
			this.HoverItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.CommonDialog);
			this.selectIndexOnMouseMove = true;
		}
		#endregion
		#endregion
		#endregion
		#region Public Properties

		#region DragStyle

		/// <summary>
		/// Specifies how the drop target will be represented in a drag operation.
		/// </summary>
		[Description("Specifies how the drop target will be represented in a drag operation.")]
		[DefaultValue(DragStyle.DropLine)]
		public DragStyle DragStyle
		{
			get {return this.dragStyle;}
			set
			{
				// Only stores the value; no redraw or event follows.
				if (this.dragStyle != value)
				{
					this.dragStyle = value;
				}
			}
		}
		#endregion
		#endregion
		#region HitTest
		/// <summary>
		/// Provides a hit-test method.
		/// </summary>
		public HitTest HitTest()
		{
			// Cursor.Position is in screen coordinates and is converted to client coordinates
			// before testing.
			Point point = Cursor.Position;
			point = this.PointToClient(point);
			return HitTest(point);
		}

		/// <summary>
		/// Provides a hit-test method.
		/// </summary>
		/// <param name="x">Specifies the x-coordinate of the point relative to control's client area.</param>
		/// <param name="y">Specifies the y-coordinate of the point relative to control's client area.</param>
		public HitTest HitTest(int x, int y)
		{
			Point point = new Point(x, y);
			return (HitTest(point));
		}

		/// <summary>
		/// Provides a hit-test method.
		/// </summary>
		/// <param name="point">The point relative to the control's client area.</param>
		public HitTest HitTest(Point point)
		{
			// Only the vertical position decides which kind of hit is tested. Above or below the
			// group area a group is looked for, and inside it an item. A point exactly on
			// clientArea.Bottom counts as inside.
			if (point.Y < this.clientArea.Top || point.Y > this.clientArea.Bottom) 
			{
				if (this.GetGroupAt(point.X, point.Y) != null)
					return Janus.Windows.ButtonBar.HitTest.ButtonBarGroup;
			}
			else
			{
				if (this.GetItemAt(point.X, point.Y)!=null)
					return Janus.Windows.ButtonBar.HitTest.ButtonBarItem;
			}
			return Janus.Windows.ButtonBar.HitTest.None;
		}

		/// <summary>
		/// Provides a hit-test method returning the item located at the current cursor's position.
		/// </summary>
		public ButtonBarItem GetItemFromPoint()
		{
			Point point = Cursor.Position;
			point = this.PointToClient(point);
			return this.GetItemAt(point.X, point.Y);
		}

		/// <summary>
		/// Provides a hit-test method returning the item located at the current cursor position.
		/// </summary>
		/// <param name="x">Specifies the x-coordinate of the point relative to control's client area.</param>
		/// <param name="y">Specifies the y-coordinate of the point relative to control's client area.</param>
		public ButtonBarItem GetItemFromPoint(int x, int y)
		{
			return this.GetItemAt(x, y);
		}

		/// <summary>
		/// Provides a hit-test method returning the item located at the current cursor position.
		/// </summary>
		/// <param name="point">The point relative to the control's client area.</param>
		public ButtonBarItem GetItemFromPoint(Point point)
		{
			return this.GetItemAt(point.X, point.Y);
		}

		/// <summary>
		/// Provides a hit-test method returning the group located at the current cursor's position.
		/// </summary>
		public ButtonBarGroup GetGroupFromPoint()
		{
			Point point = Cursor.Position;
			point = this.PointToClient(point);
			return this.GetGroupAt(point.X, point.Y);
		}

		/// <summary>
		/// Provides a hit-test method returning the group located at the current cursor position.
		/// </summary>
		/// <param name="x">Specifies the x-coordinate of the point relative to control's client area.</param>
		/// <param name="y">Specifies the y-coordinate of the point relative to control's client area.</param>
		public ButtonBarGroup GetGroupFromPoint(int x, int y)
		{
			return this.GetGroupAt(x, y);
		}

		/// <summary>
		/// Provides a hit-test method returning the group located at the current cursor position.
		/// </summary>
		/// <param name="point">The point relative to the control's client area.</param>
		public ButtonBarGroup GetGroupFromPoint(Point point)
		{
			return this.GetGroupAt(point.X, point.Y);
		}

		#endregion
		#region KeepSelection

		/// <summary>
		/// Indicates if the ButtonBarItem appears sunken while its selected.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates if the ButtonBarItem appears sunken while its selected.")]
	    public bool KeepSelection
		{
			get { return this.keepSelection;}
			set
			{
				// Switches the selected item between the sunken and normal states so it matches
				// the new setting. An unchanged value does nothing.
				if (this.keepSelection != value)
				{
					this.keepSelection = value;
					// If the selected item is set as a sunken item
					// then we restore the original state.
					if (this.selectedItem !=null)
					{
						if (!value)
							this.selectedItem.state = ItemState.Normal;
						else 
							selectedItem.state = ItemState.Selected;
					}
					this.Invalidate();
				}
			}
		}
		#endregion
		#region Bitmap disposing method
		/// <summary>
		/// Frees the resources used by the bitmaps contained in the object.
		/// </summary>
		private void FreeBitmaps()
		{	
			// The theme colours are read anew on next use, even when there are no bitmaps to free.
			if (scrollHelper != null)
			{
				scrollHelper.DisposePens();
				scrollHelper = null;
			}

			if(backBuffer!=null) 
			{
				backBuffer.Dispose();
				// Fields are set to null so that a later call does not dispose the same bitmap
				// twice.
				backBuffer = null;
			}
			if(itemBuffer!=null) 
			{
				itemBuffer.Dispose();
				itemBuffer = null;
			}
			if(bitmapControl != null)
			{
				// bitmapControl is cleared and released, not disposed.
				bitmapControl.Clear();
				bitmapControl = null;
			}
		}
	
		#endregion
		private void HeaderGroup_Click(object sender, EventArgs e)
		{
			this.UpScroll();
		}

		private void BodyGroup_Click(object sender, EventArgs e)
		{
			this.Updationgroups();
		}

		/// <summary>
		/// Scrolls the current group back by one step. Every item of the group is shifted, and the
		/// first visible item (firstVisibleItem) moves back to the item at firstVisibleItem's index. Returns without
		/// change when firstVisibleItem is null or no item has that index.
		/// </summary>
		internal void UpScroll()
		{
			long startTime;
			long stopTime; //used to measure the time spent drawing
			DateTime start = DateTime.Now;
			startTime = start.Ticks;

			bool horizontal = false;
			ButtonBarItem lastItem;
			ButtonBarItem firstItem;
			int deltaY, deltaX;
			Rectangle rectangle;
			int width , height;
			bool equal = false;
			if (this.orientation == ButtonBarOrientation.Horizontal)
			{
				horizontal = true;
			}

			lastItem = this.GetLastVisibleItem(this.activeGroup);

			if (this.firstVisibleItem == null) 
			{
				return;
			}

			firstItem = this.GetPreviousVisibleItem(this.firstVisibleItem.index);
			
			if (firstItem == null) 
			{
				return;
			}
			// In small-icon view the step is the first visible item's height (vertical) or width
			// (horizontal), so all items are assumed to be that size. For example, a 20-pixel-high
			// item adds 20 to every item's Top.
			if (this.activeGroup.View == ButtonBarView.SmallIcons)
			{
				rectangle = firstItem.Boundaries;
				height = rectangle.Height;
				rectangle = firstItem.Boundaries;
				width = rectangle.Width;
				foreach (ButtonBarItem item in this.activeGroup.Items) 
				{
					if (!horizontal) 
					{
						item.BoundsY = item.BoundsY + height;
					}
					else 
					{
						item.BoundsX = item.BoundsX + width;
					}
				}								
				this.Invalidate(this.clientArea); 
				this.FreeBitmaps(); 

				// The down button is shown once the last item reaches past the group area, since
				// there is now something below or to the right to scroll back to.
				if (lastItem==null) 
				{
					this.secondaryHelper.ButtonVisible = false;
				} else 
				{
					if (!horizontal) 
					{
						rectangle = lastItem.Boundaries;
						if (rectangle.Bottom > this.clientArea.Bottom && !this.secondaryHelper.ButtonVisible) 
						{
							this.secondaryHelper.ButtonVisible=true;
						}
					} else 
					{
						rectangle = lastItem.Boundaries;
						if (rectangle.Right > this.clientArea.Right && !this.secondaryHelper.ButtonVisible) 
						{
							this.secondaryHelper.ButtonVisible=true;
						}
					}
				}
			}
			else
			{
				rectangle = firstItem.Boundaries;
				height = rectangle.Height;
				rectangle = firstItem.TextBounds;
				// In large-icon view one vertical step spans the item's rectangle, its text and a
				// 10-pixel gap. For example, a 32-pixel rectangle with 13-pixel text gives 32 + 13
				// + 10 = 55. A horizontal step adds 25 to the width.
				deltaY = height + rectangle.Height + 10;
				rectangle = firstItem.Boundaries;
				deltaX = rectangle.Width + 25;
				equal = false;
				// With FullItem selection the text lies inside the item rectangle, so the step is
				// just the rectangle's height or width.
				if (this.SelectionArea == SelectionArea.FullItem) 
				{
					equal = true;
					rectangle = firstItem.Boundaries;
					deltaY = rectangle.Height;
					deltaX = deltaX - 25;
				}
				
				foreach (ButtonBarItem item in this.activeGroup.Items) 
				{
					if (!horizontal) 
					{
						item.BoundsY = item.BoundsY + deltaY;
						if (!equal) 
						{
							rectangle = item.Boundaries;
							item.TextBoundsY = rectangle.Bottom + 2;
						} 
						else 
						{
							rectangle = item.Boundaries;
							// The image sits 5 pixels below the item's top and the text 2 pixels
							// below the image. This keeps image and text inside the shifted
							// rectangle.
							item.ImageBoundsY = rectangle.Y + 5;
							rectangle = item.ImageBoundaries;
							item.TextBoundsY = rectangle.Bottom + 2;
						}
					}
					else 
					{
						item.BoundsX = item.BoundsX + deltaX;
						if (!equal) 
						{
							item.TextBoundsX = item.TextBoundsX + deltaX;
						} 
						else 
						{
							item.ImageBoundsX = item.ImageBoundsX + deltaX;
							rectangle = item.Boundaries;
							item.TextBoundsX = rectangle.Left;
						}
					}
				}
				this.Invalidate(this.clientArea); 
				if (!horizontal) 
				{
					rectangle = lastItem.TextBounds;
					if (rectangle.Bottom > this.clientArea.Bottom && !this.secondaryHelper.ButtonVisible) 
						this.secondaryHelper.ButtonVisible=true;
				} 
				else 
				{
					rectangle = lastItem.TextBounds;
					if (rectangle.Right > this.clientArea.Right && !this.secondaryHelper.ButtonVisible) 
						this.secondaryHelper.ButtonVisible=true;
				}
			}
			// In horizontal small-icon view the new first visible item is the one under the area's
			// top-left corner, offset by one pixel. Otherwise it is the item found by index above.
			if (!horizontal || this.activeGroup.View == ButtonBarView.LargeIcons) 
			{
				firstVisibleItem = firstItem;
			} 
			else 
			{
				firstVisibleItem = this.GetItemAt(this.clientArea.Left + 1, this.clientArea.Top + 1);
			}
			// At index 0 there is nothing left to scroll back to, so the up button is hidden.
			if (this.firstVisibleItem != null && this.firstVisibleItem.Index == 0) 
			{
				this.primaryHelper.ButtonVisible = false;
			}		

			// Elapsed DateTime ticks (100-nanosecond units) are written only to the debug output.
			stopTime = DateTime.Now.Ticks - startTime;
			Debug.WriteLine(stopTime);
		}
	}
}
