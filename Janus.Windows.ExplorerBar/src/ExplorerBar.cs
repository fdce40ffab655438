/*
 * A self-painting Windows Forms explorer-bar control that keeps its appearance in fields and saves
 * and restores them through layouts. The constructor sets the paint styles, builds the image lists
 * and default images, and checks the license. Setting CurrentLayout raises a cancellable changing
 * event, moves ownership from the old layout to the new one, and calls Reload. Reload deserializes
 * the resolved layout's "Root" entry into the control. GetLayout and Serialize work the other way
 * and write only values that differ from their defaults. BeginInit and EndInit set and clear the
 * initializing flag, which stops a layout switch from reloading until initialization ends.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Security;
using System.Windows.Forms;
using System.Xml;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.ExplorerBar.Design;
namespace Janus.Windows.ExplorerBar
{
	[Designer(typeof(ExplorerBarDesigner))]
	[LicenseProvider(typeof(ExplorerBarLicenseProvider))]
	[DefaultEvent("ItemClick")]
	[DefaultProperty("Groups")]	
	public partial class ExplorerBar : Control, IIgnoreDisabled, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{

        #region Alpha constants

        /// <summary>
        /// Use the predefined Alpha from a predefined XP style.
        /// </summary>
        public const int AlphaEmpty = -1;


        #endregion	

		private System.ComponentModel.IContainer components;

		internal ExplorerScrollBar drawHelper;
	    internal ExplorerBarLicenseProvider.ExplorerBarLicenseInfo LicenseInfo { get { return licenseInfo; } }
		private ExplorerBarVisualStyleAreas visualStyleAreaData;


		/// <summary>
		/// Defaults to one. Serialize writes a "Columns" entry only when the Columns property is
		/// not 1.
		/// </summary>
		private int columns = 1;
		/// <summary>
		/// True between BeginInit and EndInit. While it is set, the CurrentLayout setter swaps the
		/// layout but returns before Reload, and Reload skips Update and LayoutLoad.
		/// </summary>
		private bool initializing;
		private ExplorerBarLayoutCollection layouts;
		/// <summary>
		/// Reload stores here the layout it was asked to load, before it resolves that layout.
		/// </summary>
		private ExplorerBarLayout initialLayout;
		/// <summary>
		/// Serialize writes this field under "VisualStyleAreas" only when the VisualStyleAreas
		/// property reports IsStyled().
		/// </summary>
		private ExplorerBarVisualStyleAreas visualStyleAreas = null;
		private HeaderRoundCorners headerRoundCorners = HeaderRoundCorners.UseDefault;
		private bool enableToolTips = true;
		private bool backgroundResizesWithControl;
		private VisualStyle visualStyle = VisualStyle.Standard;
		private Rectangle backgroundRectangle = Rectangle.Empty;
		private bool backgroundRightToLeft = false;
		private Color blendColor = SystemColors.Window;
		private Color flatBorderColor = SystemColors.ControlDark;
		private float defaultBlend = 0;
		private bool enableInternalMenuItems = false;
        private int gripHeight = 30;
		private bool headerScrollButtonsVisible = false;
		private ImageDrawMode imageDrawMode = ImageDrawMode.Stretched;
		private Size imageSize = Size.Empty;
		private BorderStyle borderStyle;
		private ImageList imageList;
		private ExplorerBarFormatStyle backgroundFormatStyle = null;
		private ExplorerBarFormatStyle groupsFormatStyle;
		private ExplorerBarFormatStyle specialGroupsFormatStyle;
		private ExplorerBarFormatStyle itemsFormatStyle;
		private ExplorerBarFormatStyle additionalFormatStyle;
		private ExplorerBarFormatStyle hoverItemFormatStyle;
		private ExplorerBarFormatStyle hoverGroupFormatStyle;
		private ExplorerBarFormatStyle hoverSpecialGroupFormatStyle;
		private ExplorerBarItem hoveringItem = null;
		private ExplorerBarGroup hoveringGroup = null;
		private bool formatInheritance = true;
		private ExplorerBarItem hoveringSpecialGroup = null;
		private bool hoveringSpecialGroupOpenState = false;
		private int itemLargeSpacing = 10;
		private int itemNormalSpacing = 10;
		private int itemTextSmallSpacingHorizontal = 6;
		private int itemTextSmallSpacingVertical = 6;
		private int itemTextLargeSpacing = 6;
		private bool loaded;
		private Form implicitDropDownControl = null;

		private int borderPadding = 0;
		private int columnsWidth;
		private bool headerScrollButtonsFirstTime = false;
		private ExplorerBarWatermarkImage watermarkImageStyle;
		private VerticalScrollBar verticalScrollBarMode = VerticalScrollBar.Automatic;
		private int scrollPosition = 0;
        private BackgroundThemeStyle backgroundTheme = BackgroundThemeStyle.ControlBackground;
		internal VisualRenderer controlHelper;
		private bool isLeftMouseButtonDown = false;
		/// <summary>
		/// Owned by this control while it is current. The CurrentLayout setter clears
		/// OwnerExplorerBar and isCurrentLayout on the old layout before it replaces it.
		/// </summary>
		private ExplorerBarLayout currentLayout = null;
		private bool autoWidth = false;
		private int autoWidthBuffer = 50;
        private bool enableItemSounds = true;
		private Effect effect = Effect.Fade;
		private int hoverItemAlpha = AlphaEmpty;
		private int hoverSpecialGroupAlpha = AlphaEmpty;
		private ForegroundThemeStyle foregroundTheme = ForegroundThemeStyle.None;
		private Color tintColor = Color.Empty;
		private OwnerDrawnArea areaOwnDraw = OwnerDrawnArea.None;
		private ThemedArea areaThemed = ThemedArea.All;
		private Brush brushOwnerDraw = null;
		private bool cancelingGroupExpand = false;
		private bool cancelingItemClick = false;
		private ExplorerBarGroup lastGroup;
		private ExplorerBarItem pressedItem = null;
		private ExplorerBarGroup pressedGroup = null;
		private ExplorerBarItem pressedSpecialGroup = null;
		private Cursor previousCursor;
        private bool drawWatermark = true;
		private ToolTip toolTip1 = null;
		private int lastMouseHoverOverArea = -1;
		private int lastMouseHoverOverGroup = -1;
		private int hoverBackgroundAlpha = AlphaEmpty;
		/// <summary>
		/// Defaults to Opaque. Serialize writes it as "BackColorAlpha" only when it is something
		/// else.
		/// </summary>
		private AlphaMode backColorApha = AlphaMode.Opaque;
		/// <summary>
		/// Defaults to Empty, and its entry is written only when the BackColorAlphaMode property
		/// differs from Empty.
		/// </summary>
		private AlphaMode backColorAlphaMode = AlphaMode.Empty;
		private AlphaMode foreColorAlphaMode = AlphaMode.Empty;
		internal ExplorerBarItem currentItem;
		internal ExplorerBarGroup currentGroup;
		private ExplorerBarItem selectedItem;
		private bool keepSelection;
		private Form parentForm;
		private int innerHeight;
		private bool useFlatCaptionBorder;
		private ExplorerBarOverlay overlay;
		private int overlayValue;
		private bool containersLaidOut;
		private bool spanningGroups;
		private bool animating;
		private int animationDelay;
		private Brush disabledTextBrush;
		private bool innerAreaPressed;
		private ExplorerBarItem activeItem;
		private ExplorerBarGroup activeGroup;
		private bool showFocusCues;

		#region Constructor and Destructor

		/// <summary>
		/// The styles make the control paint its whole surface itself, double-buffered and only in
		/// WM_PAINT, redraw on every resize, and never take focus. The license check runs last,
		/// after the members, image list and default images exist.
		/// </summary>
		public ExplorerBar()
		{
			InitializeMembers();

			// The control does not take the focus.
			this.SetStyle(ControlStyles.Selectable, false);

			// Redraws the control when it is resized.
			this.SetStyle(ControlStyles.ResizeRedraw, true);

			// Paints the control by itself.
			this.SetStyle(ControlStyles.UserPaint, true);

			// Double buffers the screen output for less flickering.
			this.SetStyle(ControlStyles.DoubleBuffer, true);

			// Ignores WM_ERASEBKGND to reduce flicker.
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

			InitializeImageList();
            
            // Images.
            CreateDefaultImages();

			ValidateLicense();
		}

		/// <summary>
		/// Loads three bitmaps from manifest resources scoped to the ExplorerBar type's namespace,
		/// in a fixed order. A missing resource makes the Bitmap constructor throw, which aborts
		/// construction of the control.
		/// </summary>
		private void CreateDefaultImages()
		{
			themeImages.Images.Add(new Bitmap(typeof(ExplorerBar), "DefaultImage1"));
			themeImages.Images.Add(new Bitmap(typeof(ExplorerBar), "DefaultImage2"));
			themeImages.Images.Add(new Bitmap(typeof(ExplorerBar), "DefaultImage3"));
		}
		#endregion		
		#region Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport Members

		/// <summary>
		/// Returns null, and IsCollection below returns false, so the layout system treats the
		/// control as one unkeyed object.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }

		/// <summary>
		/// Delegates to DeserializeAux. Reload uses the same routine with an empty reader when it
		/// has no layout content to apply.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(
			JanusLayoutReader info)
		{
			DeserializeAux(info);
		}

        /// <summary>
        /// Writes the control's own properties first. The Layouts collection follows only when it
        /// holds at least one layout, so an empty collection adds no entry.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			Serialize(info);
            if (Layouts.Count > 0)
            {
                info.AddValue("Layouts", Layouts);
            }
		}

		#endregion

        #region ISupportInitialize Members

        /// <summary>
        /// Lets other classes in the assembly see whether the control is between BeginInit and
        /// EndInit.
        /// </summary>
        internal bool IsInitializing()
        {
            return this.initializing;
        }

        void ISupportInitialize.BeginInit()
        {
            this.initializing = true;
        }

        /// <summary>
        /// Does nothing unless BeginInit ran first. It takes the collection's normal layout as
        /// current and attaches it to this control directly, without calling Reload, so that
        /// layout's settings are not applied here. It then raises LayoutLoad and clears the flag.
        /// </summary>
        void ISupportInitialize.EndInit()
        {
            if (this.initializing)
            {
                this.currentLayout = this.layouts.GetNormalLayout();
                if (this.currentLayout != null)
                    this.currentLayout.OwnerExplorerBar = (this);
                              
                OnLayoutLoad(EventArgs.Empty);
                
                this.initializing = false;                
            }
        }

        #endregion

        /// <summary>
        /// Returns the assembly version of the control's own assembly in dotted form, as given by
        /// Version.ToString.
        /// </summary>
        public static string GetExplorerBarVersion()
        {
            Version version = typeof(ExplorerBar).Assembly.GetName().Version;
            return version.ToString();
        }		
		#region Janus.Windows.Common.IJanusControl Members

		Control IJanusControl.Control
		{
			get { return this;  }
		}
		
		string IJanusControl.DataMember
		{
			get
			{
				return "";
			}
		}

		object IJanusControl.DataSource
		{
			get
			{
				return null;
			}
		}


		/// <summary>
		/// Factory for the layout framework. It serves only the control type and the format-style
		/// type; any other type throws NotSupportedException.
		/// </summary>
		object IJanusControl.CreateObject(Type type)
		{
			if (type == typeof(IJanusControl))
				return new ExplorerBar();
			if (type == typeof(IJanusFormatStyle))
				return new ExplorerBarFormatStyle();
			throw new NotSupportedException();
		}

		bool IJanusControl.CanHaveRootFieldOwner
		{
			get
			{
				return false;
			}
		}

		IJanusFieldOwner IJanusControl.RootFieldOwner
		{
			get
			{
				return null;
			}
			set
			{
				throw new NotSupportedException();
			}
		}

		int IJanusControl.FieldOwnersCount
		{
			get
			{
				return 0;
			}
		}

		IJanusFieldOwner IJanusControl.GetFieldOwner(int index)
		{
			return null;
		}

		/// <summary>
		/// Builds a new list on every call with six styles: group, hover group, hover item, hover
		/// special group, items and special groups. The background and additional styles are not
		/// among them.
		/// </summary>
		IList IJanusControl.FormatStyles
		{
			get
			{
				ArrayList list = new ArrayList();

				list.Add(this.GroupsFormatStyle);
				list.Add(this.HoverGroupFormatStyle);
				list.Add(this.HoverItemFormatStyle);
				list.Add(this.HoverSpecialGroupFormatStyle);
				list.Add(this.ItemsFormatStyle);
				list.Add(this.SpecialGroupsFormatStyle);
				return list;
			}
		}

		IJanusLayout IJanusControl.GetLayout()
		{
			return this.GetLayout();
		}

		string IJanusControl.GetVersionString()
		{
			return GetExplorerBarVersion();			
		}

		ImageList IJanusControl.ImageList
		{
			get
			{
				return this.imageList;
			}
		}

		ImageList IJanusControl.LargeImageList
		{
			get
			{
				return null;
			}
		}

		IList IJanusControl.Layouts
		{
			get
			{
				return this.layouts;
			}
		}

		void IJanusControl.LoadItems(System.IO.Stream stream)
		{
			throw new NotSupportedException();
		}

		void IJanusControl.SaveItems(System.IO.Stream stream)
		{
			throw new NotSupportedException();
		}

		void IJanusControl.LoadItems(System.IO.Stream stream, bool overWriteFields)
		{
		    throw new NotSupportedException();
		}

		/// <summary>
		/// Rejects any layout that is not an ExplorerBarLayout with InvalidOperationException
		/// before casting, then applies it through LoadLayout.
		/// </summary>
		void IJanusControl.LoadJanusLayout(IJanusLayout layout)
		{
			if (!(layout is ExplorerBarLayout))
				throw new InvalidOperationException();
			LoadLayout((ExplorerBarLayout)layout);
		}

		void IJanusControl.LoadLayout(System.IO.Stream stream)
		{
			LoadLayoutFile(stream);
		}

		void IJanusControl.SaveLayout(System.IO.Stream stream)
		{
			SaveLayoutFile(stream);
		}



		IJanusWatermarkImage IJanusControl.WatermarkImage
		{
			get
			{
				return this.WatermarkImage;
			}
		}

		/// <summary>
		/// Reports true for four features: image list, large image list, predefined styles and
		/// watermark image. Every other feature gets false.
		/// </summary>
		bool IJanusControl.Supports(ControlSupportedFeature feature)
		{
			switch (feature)
			{
				case ControlSupportedFeature.ImageList:
                case ControlSupportedFeature.LargeImageList:
				case ControlSupportedFeature.PredefinedStyles:
				case ControlSupportedFeature.WatermarkImage:
					return true;
				default:
					return	false;
			}
		}

		IJanusLayout IJanusControl.CreateLayoutFromStream(System.IO.Stream stream)
		{
			return ExplorerBarLayout.FromStream(stream);
		}

		IJanusLayout IJanusControl.CreateLayoutFromXMLReader(XmlReader xmlReader)
		{
			return ExplorerBarLayout.FromXMLReader(xmlReader);
		}

		IJanusLayout IJanusControl.CreateLayoutFromXMLString(string xmlString)
		{
			return ExplorerBarLayout.FromXMLString(xmlString);
		}

		Type IJanusControl.PredefinedFormatStyles
		{
			get { return typeof(Janus.Windows.ExplorerBar.PredefinedStyle); }
		}

		#endregion
		
		#region Public Properties

		/// <summary>
		/// Gets the layout collection.
		/// </summary>
		/// <remarks>
		/// <para>You can add as many layouts as you want to this collection or at the
		/// design time using the control's designer.</para>
		/// <para>At proper time a specific layout is loaded into the control.</para>
		/// </remarks>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ExplorerBarLayoutCollection Layouts
		{
			get { return layouts; }
		}

	    /// <summary>
	    /// Finds a layout given the key value.
	    /// </summary>
	    /// <param name="key">The key.</param>
	    /// <returns></returns>
		public ExplorerBarLayout FindLayout(string key) {
			return FindLayout(Layouts, key);
		}

		/// <summary>
		/// Depth-first search that checks each layout before its children, comparing keys
		/// case-insensitively with the invariant culture. For example, "main" matches a layout
		/// keyed "MAIN". A layout that does not match has its ChildLayouts searched before the next
		/// sibling, and the first match wins. Returns null when nothing matches.
		/// </summary>
		private ExplorerBarLayout FindLayout(ExplorerBarLayoutCollection layouts, string key) {
			ExplorerBarLayout result;
			foreach (ExplorerBarLayout layout in layouts) {
				if (string.Compare(layout.Key, key, true, System.Globalization.CultureInfo.InvariantCulture) == 0) {
					return layout;
				} else {
					result = FindLayout(layout.ChildLayouts, key);
					if (result != null) return result;
				}
			}
			return null;
		}

        /// <summary>
        /// Gets or sets the layout.
        /// </summary>
        /// <value>By setting a new layout the control will reset to the new layout 
        /// settings.</value>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DefaultValue((string)null)]
		[Browsable(false)]
		public ExplorerBarLayout CurrentLayout
		{
			get { return currentLayout; }
			set
			{
				// A null value detaches the current layout. Any other value must belong to this
				// control and be resolvable, or an InvalidOperationException is thrown.
				if (value != null && value.GetExplorerBar() != this)
					throw new InvalidOperationException("The layout should be a member of this Control Layouts collection.");
				if (value!=null && !value.IsResolvable)
					throw new InvalidOperationException("The layout data is inconsistent, it cannot be loaded. Try to get the layout from the Control Layout Collection (" +
						"ControlName.Layouts[LayoutKey or LayoutIndex]).");
				// Assigning the layout that is already current does nothing, and no events are
				// raised.
				if (currentLayout!=value)
				{
                    System.ComponentModel.CancelEventArgs e = new System.ComponentModel.CancelEventArgs(false);
					OnCurrentLayoutChanging(e);
					// A handler that sets Cancel leaves the current layout and its ownership
					// untouched.
					if (e.Cancel)
						return;				
					if (currentLayout!=null)
					{
						currentLayout.OwnerExplorerBar = (null);
                        currentLayout.isCurrentLayout = false;
					}
					currentLayout = value;
					if (currentLayout!=null)
					{
					    currentLayout.OwnerExplorerBar = (this);
					}

				    // During initialization the swap ends here, with no Reload and no
				    // CurrentLayoutChanged. EndInit takes care of the layout afterwards.
				    if (initializing)
                        return;

				    this.Reload();
				}
			}
		}

	    /// <summary>
	    /// Loads the current layout's resolved copy into the control. A null layout, or one with an
	    /// empty layout string, goes through DeserializeAux with an empty reader instead. That
	    /// branch does not call Update or raise LayoutLoad. CurrentLayoutChanged is raised at the
	    /// end in every case.
	    /// </summary>
	    private void Reload()
	    {
	        initialLayout = currentLayout;
	        ExplorerBarLayout cloneLayout = null;
	        if (currentLayout != null)
	            cloneLayout = currentLayout.GetResolvedLayout();

	        if (cloneLayout == null || cloneLayout.LayoutString == "")
	        {
	            DeserializeAux(new JanusLayoutReader());
	        }
	        else
	        {
	            JanusLayoutReader layoutInfo = JanusLayoutReader.FromLayout(cloneLayout);
	            // Only the "Root" entry is applied. If it is absent, the control keeps its present
	            // values.
	            PropertyValue info = layoutInfo["Root"];
	            if (info != null)
	                info.DeserializeObject(this);
	            if (!initializing)
	            {
	                Update();
                    OnLayoutLoad(EventArgs.Empty);
	            }
	        }

	        OnCurrentLayoutChanged(EventArgs.Empty);
	    }

		/// <summary>
		/// Loads a layout to the control.
		/// </summary>
		/// <param name="layout">The layout loaded.</param>
		public void LoadLayout(ExplorerBarLayout layout)
		{
			// A null layout or one with an empty layout string throws ArgumentNullException.
			// Unlike the CurrentLayout setter, this method changes neither CurrentLayout nor
			// ownership and raises no events.
			if (layout == null || layout.LayoutString == "")
				throw new ArgumentNullException();
			if (!layout.IsResolvable)
				throw new InvalidOperationException("The layout data is inconsistent, it cannot be loaded. Try to get the layout from the Control Layout Collection (" + 
					"ControlName.Layouts[LayoutKey or LayoutIndex]).");
			// Works on the resolved copy, and only its "Root" entry is read into the control. If
			// that entry is missing, the call has no effect.
			layout = layout.GetResolvedLayout();
			JanusLayoutReader layoutInfo = JanusLayoutReader.FromLayout(layout);
			PropertyValue info = layoutInfo["Root"];
			if (info != null)
				info.DeserializeObject(this);
		}

		/// <summary>
		/// Creates a layout from the control.
		/// </summary>
		/// <returns>the layout created</returns>
		public ExplorerBarLayout GetLayout()
		{
			// The new layout holds the serialized control under "Root". It is not added to
			// Layouts, and it is not made current.
			ExplorerBarLayout layout = new ExplorerBarLayout();
			JanusLayoutWriter info = new JanusLayoutWriter();
			Serialize(info);
			JanusLayoutWriter.StoreInLayout("Root", info, layout);
			return layout;
		}

		/// <summary>
		/// Writes only values that differ from their defaults, each one guarded by a
		/// ShouldSerialize method or a comparison with the field's initial value. For example,
		/// Columns 1 writes nothing, while Columns 2 writes "Columns" = 2. Some checks read a
		/// property while the value written comes from the backing field.
		/// </summary>
		private void Serialize(JanusLayoutWriter layoutWriter){
			if (this.ShouldSerializeBackColor())
				layoutWriter.AddValue("BackColor", BackColor);
			if (this.ShouldSerializeBlendColor())
				layoutWriter.AddValue("BlendColor", blendColor);
			if (this.ShouldSerializeFlatBorderColor())
				layoutWriter.AddValue("FlatBorderColor", flatBorderColor);

			if (this.ShouldSerializeGroupsFormatStyle())
				layoutWriter.AddValue("GroupsFormatStyle", groupsFormatStyle);
			if (this.ShouldSerializeHoverGroupFormatStyle())
				layoutWriter.AddValue("HoverGroupFormatStyle", hoverGroupFormatStyle);
			if (this.ShouldSerializeHoverItemFormatStyle())
				layoutWriter.AddValue("HoverItemFormatStyle", hoverItemFormatStyle);
			if (this.ShouldSerializeHoverSpecialGroupFormatStyle())
				layoutWriter.AddValue("HoverSpecialGroupFormatStyle", hoverSpecialGroupFormatStyle);
			if (this.ShouldSerializeItemsFormatStyle())
				layoutWriter.AddValue("ItemsFormatStyle", itemsFormatStyle);
			if (this.ShouldSerializeSpecialGroupsFormatStyle())
				layoutWriter.AddValue("SpecialGroupsFormatStyle", specialGroupsFormatStyle);
			if (this.ShouldSerializeBackgroundFormatStyle())
				layoutWriter.AddValue("BackgroundFormatStyle", backgroundFormatStyle);

			// The check goes through the VisualStyleAreas property, but the value written is the
			// visualStyleAreas field.
			if (VisualStyleAreas.IsStyled())
				layoutWriter.AddValue("VisualStyleAreas", visualStyleAreas);
			if (VisualStyle != VisualStyle.Standard)
				layoutWriter.AddValue("VisualStyle", visualStyle);

            if (hoverBackgroundAlpha != AlphaEmpty)
                layoutWriter.AddValue("HoverBackgroundAlpha", hoverBackgroundAlpha);

			if (backColorApha != AlphaMode.Opaque)
				layoutWriter.AddValue("BackColorAlpha", backColorApha);

			if (BackColorAlphaMode != AlphaMode.Empty)
				layoutWriter.AddValue("BackColorAlphaMode", BackColorAlphaMode);

			if (BackgroundImage != null)
				layoutWriter.AddValue("BackgroundImage", BackgroundImage);

            if (this.imageDrawMode != ImageDrawMode.Stretched)
				layoutWriter.AddValue("BackgroundImageDrawMode", imageDrawMode);
			if (borderStyle != BorderStyle.SunkenLight3D)
				layoutWriter.AddValue("BorderStyle", borderStyle);
			if (Columns != 1)
				layoutWriter.AddValue("Columns", columns);
			if (DefaultBlend != 0)
				layoutWriter.AddValue("DefaultBlend", defaultBlend);

			if (hoverSpecialGroupAlpha != AlphaEmpty)
				layoutWriter.AddValue("HoverSpecialGroupBackgroundAlpha", hoverSpecialGroupAlpha);

			if (hoverItemAlpha != AlphaEmpty)
				layoutWriter.AddValue("HoverItemBackgroundAlpha", hoverItemAlpha);

			if (effect != Janus.Windows.ExplorerBar.Effect.Fade)
				layoutWriter.AddValue("HoverEffect", effect);

			if (ForeColor != Control.DefaultForeColor)
				layoutWriter.AddValue("ForeColor", ForeColor);

			if (ForeColorAlphaMode != AlphaMode.Empty)
				layoutWriter.AddValue("ForeColorAlphaMode", foreColorAlphaMode);

			// The group collection is written only when it is not empty.
			if (groups.Count > 0)
				layoutWriter.AddValue("Groups", groups);
			if (itemNormalSpacing != 10)
				layoutWriter.AddValue("GripHeight", itemNormalSpacing);
			if (imageSize != Size.Empty)
				layoutWriter.AddValue("ImageSize", imageSize);
			if (areaOwnDraw != OwnerDrawnArea.None)
				layoutWriter.AddValue("OwnerDrawnArea", areaOwnDraw);
			if (itemTextSmallSpacingVertical != 6)
				layoutWriter.AddValue("NormalRightMargin", itemTextSmallSpacingVertical);
			if (itemTextSmallSpacingHorizontal != 6)
				layoutWriter.AddValue("BottomMargin", itemTextSmallSpacingHorizontal);
			if (itemTextLargeSpacing != 6)
				layoutWriter.AddValue("TopMargin", itemTextLargeSpacing);
			if (ScrollBarStyle.ShouldSerialize())
				layoutWriter.AddValue("ScrollBarControlStyle", ScrollBarStyle);
			// The boolean entries here and below are written only when their field is false, which
			// is the opposite of its initial true.
			if (!enableItemSounds)
				layoutWriter.AddValue("HeaderScrollButtonsFirstTime", enableItemSounds);
			if (!drawWatermark)
				layoutWriter.AddValue("HeaderScrollButtonsVisible", drawWatermark);
			if (areaThemed != ThemedArea.All)
				layoutWriter.AddValue("AreaThemed", areaThemed);
			if (verticalScrollBarMode != VerticalScrollBar.Automatic)
				layoutWriter.AddValue("VerticalScrollBarMode", verticalScrollBarMode);
			if (itemLargeSpacing != 10)
				layoutWriter.AddValue("ItemLargeSpacing", itemLargeSpacing);
			if (ShouldSerializeWatermarkImage())
				layoutWriter.AddValue("WatermarkImage", watermarkImageStyle);
			if (!formatInheritance)
				layoutWriter.AddValue("EnableToolTips", formatInheritance);
		}
		/// <summary>
		/// Calls Reset on the style first and then reads the named entry into it. The read
		/// therefore starts from the reset state rather than from the style's current values.
		/// </summary>
		private void Deserialize(JanusLayoutReader layoutReader, string name, ExplorerBarFormatStyle style){
			style.Reset();
			layoutReader.DeserializeObject(name, style);
		}
		#endregion	
	}
}
