/*
 * Core of a owner-drawn button-bar control: it holds the state fields its other partial files
 * share, validates a license before anything is built, and moves the control's settings to and
 * from layout objects. GetLayout and the XML Serialize call SerializeLayout, which writes only
 * settings that differ from a default. Loading goes the other way: a layout is resolved, read into
 * a JanusLayoutReader, and the one entry stored under a fixed key is deserialized onto this
 * control. The CurrentLayout setter binds a layout and applies it through ApplyCurrentLayout.
 * Between BeginInit and EndInit the initializing flag holds that step back until EndInit.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using System.ComponentModel;

using Janus.Windows.ButtonBar.Internal;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	[DesignerAttribute(typeof(Design.ButtonBarDesigner))]
	[DefaultProperty("Groups")]
	[DefaultEvent("ItemClick")]
	[LicenseProvider(typeof(ButtonBarLicenseProvider))]
	public partial class ButtonBar : Control, IButtonBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{

		#region Private Variables

		/// <summary>
		/// Marker value for "no alpha set"; alphaTransparency starts at this value.
		/// </summary>
		public const int AlphaEmpty = -1;

		private IContainer components;
		private Timer timer;
		internal ScrollButton primaryHelper;
		private ImageList internalImageList;
		private TextBox editTextBox;
		internal ScrollButton secondaryHelper;
		private ButtonBarLicenseProvider.aa license;
		/// <summary>
		/// True from BeginInit until EndInit finishes. While true, the CurrentLayout setter records
		/// and binds a layout without applying it, and ApplyCurrentLayout skips Update and
		/// LayoutLoad.
		/// </summary>
		private bool initializing;
		private ButtonBarLayoutCollection layouts;
		/// <summary>
		/// Set by ApplyCurrentLayout to the unresolved current layout, null included, before the
		/// resolved copy is read.
		/// </summary>
		private ButtonBarLayout loadedLayout;
		private ButtonBarGroup activeGroup;
		private ImageList smallImageList;
		private ScrollLocation scrollLocation;
		private ImageList largeImageList;
		private SolidBrush backgroundBrush;
		private Rectangle clientArea;
		private Cursor dragCursor;
		private ButtonBarItem editingItem;
		private ButtonBarGroupCollection groups;
		private bool isDragging;
		private bool isResizing;
		private ButtonBarItem pressedItem;
		internal ButtonBarItem hoverItem;
		private ButtonBarItem dragItem;
		private DragImage dragImage;
		private ButtonBarGroup mouseDownGroup;
		private ButtonBarGroup dragGroup;
		internal ButtonBarItem selectedItem;
		internal ButtonBarGroup focusedGroup;
		private BorderStyle borderStyle;
		private ThemePainter scrollHelper;
		private Point mouseDownPoint;
		private ButtonBarFormatStyle groupsFormatStyle;
		private ButtonBarFormatStyle itemsFormatStyle;
		private ButtonBarFormatStyle selectedItemFormatStyle;
		private ButtonBarFormatStyle hoverItemFormatStyle;
		private ButtonBarFormatStyle hoverGroupFormatStyle;

		private ButtonBarStyle	style	= ButtonBarStyle.Office2000;

		private	bool		buttonBarExpandable = true;
		private UnfoldEffect	unfoldEffect = Janus.Windows.ButtonBar.UnfoldEffect.Slide;

		/// <summary>
		/// The layout bound to this control through BindTo(this). The setter unbinds the previous
		/// one and clears its isCurrentLayout flag before replacing it.
		/// </summary>
		private ButtonBarLayout currentLayout = null;

		private	bool calculatingLayout = false;

		private	bool omitMouseUpEvent = false;
		private bool disableMouseCapture = false;

		private bool			lockGroupFormatting = false;

		private DragStyle dragStyle = Janus.Windows.ButtonBar.DragStyle.DropLine;

		private bool keepSelection = true;

		internal Rectangle foldingWindow = Rectangle.Empty;

		private bool headerGroupVisible = true;

		private bool suspendedExpandingGroup = false;

		/// <summary>
		/// SerializeLayout writes these three indexes only when they differ from -1.
		/// </summary>
		private int defaultGroupImageIndex = -1;
		private int defaultItemSmallImageIndex = -1;
		private int defaultItemLargeImageIndex = -1;

		private Color customDropLineColor = Color.Red;

		private int  dragButtonIndex    = -1;
		private int  leftGroupWidthDif  = 0;
		private int  rightGroupWidthDif = 0;

		private int  dropButtonIndex    = -1;
		private int  dropItemIndex    = -1;

		private Brush customSelectedItemBrush = null;

		private bool buttonClickedAndGroupExpanded = false;

		private bool mouseButtonIsDown = false;

		private ToolTip toolTip = null;

		private bool drawingTopItem = false;
		private bool drawingBottomItem = false;
		private bool scrollingWithMouseWheel = false;

		private bool showToolTips = true;

		private int scrollToIconLength = -1;
		private int topHeightDifference = -1;

		private bool allowDragGroups = true;

		private Point lastMousePosition = Point.Empty;

		private OwnerDrawnArea ownerDrawnArea = Janus.Windows.ButtonBar.OwnerDrawnArea.None;

		private ThemedArea themedAreas = ThemedArea.All;

		private Bitmap backBuffer = null;
		private Bitmap itemBuffer = null;

		private Rectangle updateRectangle = Rectangle.Empty;

		private Color flatBorderColor = SystemColors.ControlDark;

		private DragMode dragAppearance = Janus.Windows.ButtonBar.DragMode.Automatic;

		private bool			gripPressed = false;

		private GroupAppearance		groupAppearance = Janus.Windows.ButtonBar.GroupAppearance.Light3D;

		private bool			groupExpandButtonVisible = true;

		private float			imageDepth = 0f;

		private ButtonBarOrientation	orientation = ButtonBarOrientation.Vertical;

		private Brush     hoverPopupBrush   = null;

		private Brush     popupBrush  = null;
		private Color     popupColor  = Color.Empty;

		private Size customSmallImageSize = Size.Empty;

		private Size largeImageSize = Size.Empty;

		private ObjectMonitor			objectMonitor = new ObjectMonitor();

		private bool			shadowOnHover = false;

		private bool			emulateFoldingGroups = false;

		private ImageDrawMode		imageDrawMode		= ImageDrawMode.Stretched;

		private SelectionArea		selectionArea		= Janus.Windows.ButtonBar.SelectionArea.Image;

		private ButtonBarVisualStyleAreas	visualStyleAreas	= null;
		private VisualStyle	visualStyle		= Janus.Windows.ButtonBar.VisualStyle.Standard;

		private ItemAppearance		itemAppearance		= Janus.Windows.ButtonBar.ItemAppearance.PopUp;

		private Color			blendColor		= SystemColors.Window;

		private ButtonBarFormatStyle	groupsBackgroundFormatStyle	= null;

		/// <summary>
		/// SerializeLayout compares this with 255, not with its -1 start value, so a bar whose
		/// alpha was never set still writes this entry.
		/// </summary>
		private int alphaTransparency = -1;
		private AlphaMode alphaMode = Janus.Windows.ButtonBar.AlphaMode.Opaque;
		private AlphaMode backgroundAlphaMode = Janus.Windows.ButtonBar.AlphaMode.Empty;
		private AlphaMode fontAlphaMode = Janus.Windows.ButtonBar.AlphaMode.Empty;

		// Layout and drag state the other ButtonBar files share.
		private ButtonBarItem firstVisibleItem;
		internal Rectangle workArea;
		private int dropLinePosition = -1;
		private int dropLineStart;
		private int dropLineEnd;
		private bool dropAfterItem;
		private int toolTipItemIndex = -1;
		private int toolTipGroupIndex = -1;
		private bool autoScrolling;
		private bool autoScrollingUp;
		private bool autoScrollingDown;
		private bool groupSwitchPending;
		private ButtonBarGroup dragTargetGroup;
		private bool dragPending;
		private bool dragNoMove;
		private bool hasContainerGroups;
		private bool activeGroupIsLast;
		private bool focusedImageWithoutAlpha;
		private bool primaryButtonVisible;
		private bool secondaryButtonVisible;
		private Cursor savedCursor;
		private bool controlAreaPainted;
		private bool groupsBackgroundPainted;
		private Point imageOffset = Point.Empty;
		private Color headerBackColor = SystemColors.ControlDark;
		private bool selectIndexOnMouseMove;

		// What the bar paints without a theme with: group headers, and item buttons together
		// with the control border.
		private ButtonPainter groupHeaderPainter = new ButtonPainter();
		private ButtonPainter gradientBrush = new ButtonPainter();

		// The cached brushes and colour of DrawString, the theme switch and the default blend.
		private Brush tempBrushDark;
		private Brush tempBrushBright;
		private Color drawStringColor = Color.Empty;
		private bool enableThemes = true;
		private float defaultBlend;
		private bool isSelectingGroup;
		private ButtonBarItem previousSelItem;
		private Rectangle previousSelRect;
		private Hashtable bitmapControl;
		private Point imgLocation;

		// The keys under which the events keep their handlers in Events.
		private static readonly object SelectingGroupEvent = new object();
		private static readonly object GroupSelectedEvent = new object();
		private static readonly object SelectingSwitchEvent = new object();
		private static readonly object SelectedSwitchEvent = new object();
		private static readonly object ClickSwitchEvent = new object();
		private static readonly object ClickSwitchGroupEvent = new object();
		private static readonly object GroupRenamedEvent = new object();
		private static readonly object ItemRenamedEvent = new object();
		private static readonly object DrawButtonBarAreaEvent = new object();
		private static readonly object LayoutLoadEvent = new object();
		private static readonly object CurrentLayoutChangedEvent = new object();
		private static readonly object CurrentLayoutChangingEvent = new object();

		/// <summary>
		/// The key ValidateLicense locks and unlocks the licence context with.
		/// </summary>
		private static readonly object licenseLock = new object();

		#endregion

		#region Private constructor methods
		/// <summary>
		/// Initializes a new instance of the <see cref="ButtonBar"/> class.
		/// </summary>
		public ButtonBar()
		{
			// Licence validation comes first, so an invalid licence throws before the components
			// are made or any style is set.
			ValidateLicense();
			// Both component set-ups run before any control style is set, and after the license
			// check.
			InitializeComponent();
			InitializeCompontents();
			// Not selectable, so clicking the bar does not give it focus through the normal
			// selection path.
			SetStyle(ControlStyles.Selectable, false);
			// Any resize invalidates the whole client area, so layout that depends on size is
			// repainted in full.
			SetStyle(ControlStyles.ResizeRedraw, true);
			// UserPaint, AllPaintingInWmPaint and DoubleBuffer together make the control paint
			// itself from WM_PAINT alone into an off-screen buffer, with no separate background
			// erase to flicker.
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.DoubleBuffer, true);
		}
		#endregion

        /// <summary>
        /// Returns what the stored license object's a() gives; the field is filled in the
        /// constructor by ValidateLicense.
        /// </summary>
        internal ButtonBarLicenseProvider.ab GetLicense()
        {
            return this.license.a();
        }

        /// <summary>
        /// A null identifier and a false IsCollection tell the layout system this control is one
        /// layout object, not a list of them.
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
        /// The reader is applied through the reader overload of LoadLayout. Update then repaints
        /// any invalidated area at once, not on a later paint message.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            this.LoadLayout(info);
            base.Update();
        }

        /// <summary>
        /// Writes the same settings GetLayout stores, then the Layouts collection under its own key
        /// only when it has at least one layout, so an empty collection leaves no entry.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            this.SerializeLayout(info);
            if (this.layouts.Count > 0)
            {
                info.AddValue(global::b.a("ᒵᓊᓢᓘᓞᓝᓜ"), this.layouts);
            }
        }

        internal bool IsInitializing
        {
            get { return this.initializing; }
        }

        /// <summary>
        /// Only raises the flag; EndInit reads the current layout and applies it.
        /// </summary>
        void ISupportInitialize.BeginInit()
        {
            this.initializing = true;
        }

        /// <summary>
        /// Runs only after BeginInit. currentLayout is assigned directly rather than through
        /// CurrentLayout, so no Changing event fires and the ownership checks are skipped; a
        /// current layout is then applied as the setter applies one, which raises Changed.
        /// </summary>
        void ISupportInitialize.EndInit()
        {
            // Without a matching BeginInit this check makes EndInit do nothing at all, LayoutLoad
            // included.
            if (this.initializing)
            {
                // The collection decides which layout is current. A null result leaves the control
                // as it is and only LayoutLoad fires.
                this.currentLayout = this.layouts.GetCurrentLayout();
                if (this.currentLayout != null)
                {
                    this.currentLayout.BindTo(this);
                    this.ApplyCurrentLayout();
                }
                // The flag is cleared only after this call, so ApplyCurrentLayout above saw
                // initializing still true and skipped its own Update and LayoutLoad. LayoutLoad
                // therefore fires exactly once here.
                this.OnLayoutLoad(EventArgs.Empty);
                this.initializing = false;
            }
        }

		#region Others AttributesTemporal

		/// <summary>
		/// Specifies which effect is used when groups are expanded/collapsed.
		/// </summary>
		[
		Description("Specifies which effect is used when groups are expanded/collapsed."),
		DefaultValue(UnfoldEffect.Slide)
		]
		public UnfoldEffect UnfoldEffect
		{
			get { return unfoldEffect; }
			// Only stores the value; nothing is invalidated here.
			set { unfoldEffect = value; }
		}

		#endregion

        Control IJanusControl.Control
        {
            get
            {
                return this;
            }
        }

        string IJanusControl.DataMember
        {
            get
            {
                return global::b.a("");
            }
        }

        /// <summary>
        /// No data binding: DataSource is null and the field-owner members below report none.
        /// </summary>
        object IJanusControl.DataSource
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Only two types are created: a request for IJanusControl gives a new bar, one for
        /// IJanusFormatStyle a new ButtonBarFormatStyle; any other type throws
        /// NotSupportedException.
        /// </summary>
        object IJanusControl.CreateObject(Type type)
        {
            if (type == typeof(IJanusControl))
            {
                return new ButtonBar();
            }
            if (type == typeof(IJanusFormatStyle))
            {
                return new ButtonBarFormatStyle();
            }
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
            // The bar cannot have a root field owner, so any assignment throws.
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

        /// <summary>
        /// Returns null for every index, matching a FieldOwnersCount of 0.
        /// </summary>
        IJanusFieldOwner IJanusControl.GetFieldOwner(int index)
        {
            return null;
        }

        /// <summary>
        /// A new list is built on each call with five format styles in this order. Adding or
        /// removing entries in it does not change the control; the styles in it are the control's
        /// own objects.
        /// </summary>
        IList IJanusControl.FormatStyles
        {
            get
            {
                ArrayList formatStyles = new ArrayList();
                formatStyles.Add(this.GroupsFormatStyle);
                formatStyles.Add(this.HoverGroupFormatStyle);
                formatStyles.Add(this.HoverItemFormatStyle);
                formatStyles.Add(this.ItemsFormatStyle);
                formatStyles.Add(this.SelectedItemFormatStyle);
                return formatStyles;
            }
        }

        IJanusLayout IJanusControl.GetLayout()
        {
            return this.GetLayout();
        }

        string IJanusControl.GetVersionString()
        {
            return GetButtonBarVersion();
        }

        /// <summary>
        /// The small image list serves as the general ImageList.
        /// </summary>
        ImageList IJanusControl.ImageList
        {
            get
            {
                return this.smallImageList;
            }
        }

        ImageList IJanusControl.LargeImageList
        {
            get
            {
                return this.largeImageList;
            }
        }

        /// <summary>
        /// Returns the live collection, not a copy.
        /// </summary>
        IList IJanusControl.Layouts
        {
            get
            {
                return this.layouts;
            }
        }

        /// <summary>
        /// Saving and loading items through streams is not supported by any of these three
        /// overloads.
        /// </summary>
        void IJanusControl.LoadItems(Stream stream)
        {
            throw new NotSupportedException();
        }

        void IJanusControl.SaveItems(Stream stream)
        {
            throw new NotSupportedException();
        }

        void IJanusControl.LoadItems(Stream stream, bool overWriteFields)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// The type is checked before the cast, so a layout of another control type gives
        /// InvalidOperationException, not InvalidCastException.
        /// </summary>
        void IJanusControl.LoadJanusLayout(IJanusLayout layout)
        {
            if (!(layout is ButtonBarLayout))
            {
                throw new InvalidOperationException();
            }
            this.LoadLayout((ButtonBarLayout) layout);
        }

        void IJanusControl.LoadLayout(Stream stream)
        {
            this.LoadLayoutFile(stream);
        }

        void IJanusControl.SaveLayout(Stream stream)
        {
            this.SaveLayoutFile(stream);
        }

        IJanusWatermarkImage IJanusControl.WatermarkImage
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// True for these five features and false for every other value.
        /// </summary>
        bool IJanusControl.Supports(ControlSupportedFeature feature)
        {
            return feature == ControlSupportedFeature.Grouping ||
                feature == ControlSupportedFeature.ControlScrolling ||
                feature == ControlSupportedFeature.HorizontalScroll ||
                feature == ControlSupportedFeature.VerticalScroll ||
                feature == ControlSupportedFeature.NativeXmlLayouts;
        }

        /// <summary>
        /// These three factories hand straight to the matching static ButtonBarLayout readers.
        /// </summary>
        IJanusLayout IJanusControl.CreateLayoutFromStream(Stream stream)
        {
            return ButtonBarLayout.FromStream(stream);
        }

        IJanusLayout IJanusControl.CreateLayoutFromXMLReader(XmlReader xmlReader)
        {
            return ButtonBarLayout.FromXMLReader(xmlReader);
        }

        IJanusLayout IJanusControl.CreateLayoutFromXMLString(string xmlString)
        {
            return ButtonBarLayout.FromXMLString(xmlString);
        }

        Type IJanusControl.PredefinedFormatStyles
        {
            get
            {
                return null;
            }
        }

        public static string GetButtonBarVersion()
        {
            return typeof(ButtonBar).Assembly.GetName().Version.ToString();
        }

        /// <summary>
        /// At run time the process-wide license context is swapped out for the call and put back
        /// afterwards; in design mode the current context is used as it is. LicenseManager.Validate
        /// throws LicenseException when no valid license is granted, so the constructor fails at
        /// this point.
        /// </summary>
        private void ValidateLicense()
        {
            if (LicenseManager.CurrentContext.UsageMode == LicenseUsageMode.Runtime)
            {
                // CurrentContext is shared by the whole process, so the swap, validate and restore
                // run under one lock so that two bars built on different threads cannot interleave
                // them.
                lock (typeof(LicenseManager))
                {
                    LicenseContext lc = LicenseManager.CurrentContext;
                    try
                    {
                        LicenseManager.CurrentContext = new JNSL();

                        // Locking with licenseLock stops other code from replacing CurrentContext
                        // while Validate runs; only the same key can unlock it.
                        LicenseManager.LockContext(licenseLock);
                        this.license = (ButtonBarLicenseProvider.aa) LicenseManager.Validate(typeof(ButtonBar), this);
                    }
                    finally
                    {
                        // Unlock must come before the restore, because setting CurrentContext
                        // while the context is locked throws InvalidOperationException.
                        LicenseManager.UnlockContext(licenseLock);

                        LicenseManager.CurrentContext = lc;
                    }
                }
            }
            else
            {
                this.license = (ButtonBarLicenseProvider.aa) LicenseManager.Validate(typeof(ButtonBar), this);
            }
        }

        /// <summary>
        /// Content visibility makes the designer write the layouts inside the collection rather
        /// than assign a new collection.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarLayoutCollection Layouts
        {
            get
            {
                return this.layouts;
            }
        }

		/// <summary>
		/// Gets or sets the current layout on the control.
		/// </summary>
		/// <remarks>
		/// All layouts are held in the <see cref="Layouts" /> collection.
		/// Setting this property to <b>null</b> will restore the control to its default layout.
		/// </remarks>
		/// <seealso cref="Layouts" />
		/// <seealso cref="LoadLayout" />
		/// <seealso cref="ButtonBarLayout" />
		[DefaultValue(null), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ButtonBarLayout CurrentLayout
        {
            get { return this.currentLayout; }
            set
            {
                // A layout whose GetButtonBar() is not this control is rejected, as is one for which IsResolvable is
                // false.
                if ((value != null) && (value.GetButtonBar() != this))
                {
                    throw new InvalidOperationException(global::b.a("ᒽᓑᓎᒉᓕᓊᓢᓘᓞᓝᓜᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒉᓘᓏᒉᓝᓑᓎᒉᓌᓘᓗᓝᓛᓘᓕ"));
                }
                if ((value != null) && !value.IsResolvable)
                {
                    throw new InvalidOperationException(global::b.a("ᒲᓗᓌᓛᓎᓖᓎᓗᓝᓊᓕᒉᓕᓊᓢᓘᓞᓝᓜᒉᓌᓊᓗᒉᓋᓎᒉᓕᓘᓊᓍᓎᓍᒉᓘᓗᓕᓢᒉᓠᓑᓎᓗᒉᓝᓑᓎᓢᒉᓊᓛᓎᒉᓌᓘᓗᓝᓊᓒᓗᓎᓍᒉᓒᓗᒉᓝᓑᓎᒉᓕᓊᓢᓘᓞᓝᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒉᓘᓏᒉᓊᒉᓜᓝᓊᓗᓍᓊᓕᓘᓗᓎᒉᓕᓊᓢᓘᓞᓝᒗ"));
                }
                // Setting the same instance, or null when none is current, raises no event and
                // reapplies nothing.
                if (this.currentLayout != value)
                {
                    // A handler that sets Cancel leaves the old layout current and bound, and
                    // nothing is applied.
                    CancelEventArgs e = new CancelEventArgs(false);
                    this.OnCurrentLayoutChanging(e);
                    if (!e.Cancel)
                    {
                        if (this.currentLayout != null)
                        {
                            this.currentLayout.BindTo(null);
                            this.currentLayout.isCurrentLayout = false;
                        }
                        this.currentLayout = value;
                        if (this.currentLayout != null)
                        {
                            // The new layout is bound before it is applied, so ApplyCurrentLayout
                            // resolves a layout already tied to this bar.
                            this.currentLayout.BindTo(this);
                        }
                        // While initializing, the layout is only recorded and attached; EndInit
                        // applies it.
                        if (!this.initializing)
                        {
                            this.ApplyCurrentLayout();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Resolves the current layout and loads its stored settings, or a fresh reader when there
        /// is nothing to load, then raises CurrentLayoutChanged. For example, setting CurrentLayout
        /// to null gives layout null here, so the first branch runs, and Changed still fires.
        /// </summary>
        private void ApplyCurrentLayout()
        {
            this.loadedLayout = this.currentLayout;
            ButtonBarLayout layout = null;
            if (this.currentLayout != null)
            {
                layout = this.currentLayout.GetResolvedLayout();
            }
            // A null layout, or one whose string matches this value, goes through LoadLayout with a fresh
            // reader rather than the stored-key path. That branch calls neither Update nor
            // OnLayoutLoad.
            if ((layout == null) || (layout.LayoutString == global::b.a("")))
            {
                this.LoadLayout(new JanusLayoutReader());
            }
            else
            {
                // Only the single entry under the fixed key is read. If it is missing, no setting
                // changes, yet Changed below still fires.
                JanusLayoutReader reader = JanusLayoutReader.FromLayout(layout);
                PropertyValue value = reader[global::b.a("ᒫᓞᓝᓝᓘᓗᒫᓊᓛ")];
                if (value != null)
                {
                    value.DeserializeObject(this);
                }
                // During initialization EndInit raises LayoutLoad itself once this returns, so it
                // is skipped here to avoid a second event.
                if (!this.initializing)
                {
                    base.Update();
                    this.OnLayoutLoad(EventArgs.Empty);
                }
            }
            // Fires on both branches, including the call made from EndInit.
            this.OnCurrentLayoutChanged(EventArgs.Empty);
        }

		/// <summary>
		/// Loads a layout onto the control.
		/// </summary>
		/// <param name="layout">Layout to be loaded.</param>
		/// <seealso cref="Layouts" />
		/// <seealso cref="CurrentLayout" />
		/// <seealso cref="ButtonBarLayout" />
		public void LoadLayout(ButtonBarLayout layout)
		{
			// A layout with an empty string is rejected with ArgumentNullException as well, though
			// the argument itself is not null.
			if ((layout == null) || (layout.LayoutString == ""))
			{
				throw new ArgumentNullException();
			}
			if (!layout.IsResolvable)
			{
				throw new InvalidOperationException(global::b.a("ᒲᓗᓌᓛᓎᓖᓎᓗᓝᓊᓕᒉᓕᓊᓢᓘᓞᓝᓜᒉᓌᓊᓗᒉᓋᓎᒉᓕᓘᓊᓍᓎᓍᒉᓘᓗᓕᓢᒉᓠᓑᓎᓗᒉᓝᓑᓎᓢᒉᓊᓛᓎᒉᓌᓘᓗᓝᓊᓒᓗᓎᓍᒉᓒᓗᒉᓝᓑᓎᒉᓕᓊᓢᓘᓞᓝᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒉᓘᓏᒉᓊᒉᓜᓝᓊᓗᓍᓊᓕᓘᓗᓎᒉᓕᓊᓢᓘᓞᓝᒗ"));
			}
            // Unlike ApplyCurrentLayout, this path changes neither CurrentLayout nor loadedLayout,
            // calls no Update and raises no event.
            layout = layout.GetResolvedLayout();
            JanusLayoutReader reader = JanusLayoutReader.FromLayout(layout);
            PropertyValue value = reader[global::b.a("ᒫᓞᓝᓝᓘᓗᒫᓊᓛ")];
            if (value != null)
            {
                value.DeserializeObject(this);
            }
        }

		/// <summary>
		/// Gets a layout containing the current state of the control.
		/// </summary>
		/// <returns>A <see cref="ButtonBarLayout" /> object.</returns>
		public ButtonBarLayout GetLayout()
		{
			// The settings are stored under the same key LoadLayout and ApplyCurrentLayout read,
			// so the result can be passed back to LoadLayout.
			ButtonBarLayout layout = new ButtonBarLayout();
            JanusLayoutWriter info = new JanusLayoutWriter();
			this.SerializeLayout(info);
            JanusLayoutWriter.StoreInLayout(global::b.a("ᒫᓞᓝᓝᓘᓗᒫᓊᓛ"), info, layout);
			return layout;
		}

        /// <summary>
        /// Writes each setting only when it differs from the value it is compared with, so a layout
        /// records only changes. Most comparisons use the backing field; DragMode, VisualStyle,
        /// BackColor, BackgroundImage and Font are tested through their properties.
        /// </summary>
        private void SerializeLayout(JanusLayoutWriter writer) 
        {
	        if (this.VisualStyleAreas.HasOwnStyles())
	        {
		        writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), this.VisualStyleAreas);
	        }
	        // BackColor is compared with SystemColors.Control, so any other colour, including an
	        // ambient one inherited from a parent, is written.
	        if (this.BackColor != SystemColors.Control)
	        {
		        writer.AddValue(global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"), this.BackColor);
	        }
	        if (this.ShouldSerializeBlendColor())
	        {
		        writer.AddValue(global::b.a("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"), this.blendColor);
	        }
	        if (this.ShouldSerializeDropLineColor())
	        {
		        writer.AddValue(global::b.a("ᒭᓛᓘᓙᒵᓒᓗᓎᒬᓘᓕᓘᓛ"), this.customDropLineColor);
	        }
	        if (this.ShouldSerializeFlatBorderColor())
	        {
		        writer.AddValue(global::b.a("ᒯᓕᓊᓝᒫᓘᓛᓍᓎᓛᒬᓘᓕᓘᓛ"), this.flatBorderColor);
	        }
	        if (this.ShouldSerializeGroupsFormatStyle())
	        {
		        writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.groupsFormatStyle);
	        }
	        if (this.ShouldSerializeHoverItemFormatStyle())
	        {
		        writer.AddValue(global::b.a("ᒱᓘᓟᓎᓛᒲᓝᓎᓖᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.hoverItemFormatStyle);
	        }
	        if (this.ShouldSerializeItemsFormatStyle())
	        {
		        writer.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.itemsFormatStyle);
	        }
	        if (this.ShouldSerializeGroupsBackgroundFormatStyle())
	        {
		        writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᓜᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.groupsBackgroundFormatStyle);
	        }
	        if (this.ShouldSerializeLargeImageSize())
	        {
		        writer.AddValue(global::b.a("ᒵᓊᓛᓐᓎᒲᓖᓊᓐᓎᒼᓒᓣᓎ"), this.largeImageSize);
	        }
	        if (this.ShouldSerializeSelectedItemFormatStyle())
	        {
		        writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍᒲᓝᓎᓖᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.selectedItemFormatStyle);
	        }
	        if (this.ShouldSerializeSmallImageSize())
	        {
		        writer.AddValue(global::b.a("ᒼᓖᓊᓕᓕᒲᓖᓊᓐᓎᒼᓒᓣᓎ"), this.customSmallImageSize);
	        }
	        if (!this.allowDragGroups)
	        {
		        writer.AddValue(global::b.a("ᒪᓕᓕᓘᓠᒭᓛᓊᓐᒰᓛᓘᓞᓙᓜ"), this.allowDragGroups);
	        }
	        if (this.alphaTransparency != 255)
	        {
		        writer.AddValue(global::b.a("ᒪᓕᓙᓑᓊ"), this.alphaTransparency);
	        }
	        if (this.alphaMode != Janus.Windows.ButtonBar.AlphaMode.Opaque)
	        {
		        writer.AddValue(global::b.a("ᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.alphaMode);
	        }
	        if (this.backgroundAlphaMode != Janus.Windows.ButtonBar.AlphaMode.Empty)
	        {
		        writer.AddValue(global::b.a("ᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.backgroundAlphaMode);
	        }
	        if (this.BackgroundImage != null)
	        {
		        writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), this.BackgroundImage);
	        }
	        if (this.imageDrawMode != ImageDrawMode.Stretched)
	        {
		        writer.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), this.imageDrawMode);
	        }
	        if (this.borderStyle != BorderStyle.None)
	        {
		        writer.AddValue(global::b.a("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"), this.borderStyle);
	        }
	        if (this.imageDepth != 0f)
	        {
		        writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), this.imageDepth);
	        }
	        if (this.defaultGroupImageIndex != -1)
	        {
		        writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒰᓛᓘᓞᓙᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.defaultGroupImageIndex);
	        }
	        if (this.defaultItemLargeImageIndex != -1)
	        {
		        writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᒵᓊᓛᓐᓎᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.defaultItemLargeImageIndex);
	        }
	        if (this.defaultItemSmallImageIndex != -1)
	        {
		        writer.AddValue(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᒼᓖᓊᓕᓕᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.defaultItemSmallImageIndex);
	        }
	        // The property is tested, but the backing field dragAppearance is what gets written.
	        if (this.DragMode != Janus.Windows.ButtonBar.DragMode.Automatic)
	        {
		        writer.AddValue(global::b.a("ᒭᓛᓊᓐᒶᓘᓍᓎ"), this.dragAppearance);
	        }
	        if (this.dragStyle != Janus.Windows.ButtonBar.DragStyle.DropLine)
	        {
		        writer.AddValue(global::b.a("ᒭᓛᓊᓐᒼᓝᓢᓕᓎ"), this.dragStyle);
	        }
	        // != compares references here, since Font has no equality operator, so any Font object
	        // other than the shared DefaultFont instance is written, even one with the same face
	        // and size.
	        if (this.Font != Control.DefaultFont)
	        {
		        writer.AddValue(global::b.a("ᒯᓘᓗᓝ"), this.Font);
	        }
	        if (this.fontAlphaMode != Janus.Windows.ButtonBar.AlphaMode.Empty)
	        {
		        writer.AddValue(global::b.a("ᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), this.fontAlphaMode);
	        }
	        // The comparison is with Flat while the field starts as Light3D, so a bar left at its
	        // initial appearance writes this entry. itemAppearance and selectionArea below work
	        // the same way against their own start values.
	        if (this.groupAppearance != Janus.Windows.ButtonBar.GroupAppearance.Flat)
	        {
		        writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"), this.groupAppearance);
	        }
	        // Groups are written only when at least one exists; an empty bar stores no group
	        // entry.
	        if (this.groups.Count > 0)
	        {
		        writer.AddValue(global::b.a("ᒰᓛᓘᓞᓙᓜ"), this.groups);
	        }
	        if (!this.headerGroupVisible)
	        {
		        writer.AddValue(global::b.a("ᒱᓎᓊᓍᓎᓛᒰᓛᓘᓞᓙᒿᓒᓜᓒᓋᓕᓎ"), this.headerGroupVisible);
	        }
	        if (this.itemAppearance != Janus.Windows.ButtonBar.ItemAppearance.Flat)
	        {
		        writer.AddValue(global::b.a("ᒲᓝᓎᓖᒪᓙᓙᓎᓊᓛᓊᓗᓌᓎ"), this.itemAppearance);
	        }
	        if (!this.keepSelection)
	        {
		        writer.AddValue(global::b.a("ᒴᓎᓎᓙᒼᓎᓕᓎᓌᓝᓒᓘᓗ"), this.keepSelection);
	        }
	        if (this.orientation != Janus.Windows.ButtonBar.ButtonBarOrientation.Vertical)
	        {
		        writer.AddValue(global::b.a("ᒸᓛᓒᓎᓗᓝᓊᓝᓒᓘᓗ"), this.orientation);
	        }
	        if (this.ownerDrawnArea != Janus.Windows.ButtonBar.OwnerDrawnArea.None)
	        {
		        writer.AddValue(global::b.a("ᒸᓠᓗᓎᓛᒭᓛᓊᓠᓗᒪᓛᓎᓊ"), this.ownerDrawnArea);
	        }
	        if (this.scrollLocation != Janus.Windows.ButtonBar.ScrollLocation.None)
	        {
		        writer.AddValue(global::b.a("ᒼᓌᓛᓘᓕᓕᒵᓘᓌᓊᓝᓒᓘᓗ"), this.scrollLocation);
	        }
	        if (this.selectionArea != Janus.Windows.ButtonBar.SelectionArea.FullItem)
	        {
		        writer.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓒᓘᓗᒪᓛᓎᓊ"), this.selectionArea);
	        }
	        if (this.shadowOnHover)
	        {
		        writer.AddValue(global::b.a("ᒼᓑᓊᓍᓘᓠᒸᓗᒱᓘᓟᓎᓛ"), this.shadowOnHover);
	        }
	        if (!this.showToolTips)
	        {
		        writer.AddValue(global::b.a("ᒼᓑᓘᓠᒽᓘᓘᓕᒽᓒᓙᓜ"), this.showToolTips);
	        }
	        if (this.themedAreas != ThemedArea.All)
	        {
		        writer.AddValue(global::b.a("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"), this.themedAreas);
	        }
	        if (this.VisualStyle != Janus.Windows.ButtonBar.VisualStyle.Standard)
	        {
		        writer.AddValue(global::b.a("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"), this.visualStyle);
	        }
        }

        /// <summary>
        /// The style is reset before reading, so any property missing from the stored entry ends at
        /// its reset value rather than keeping an earlier one.
        /// </summary>
        private void ResetAndDeserializeFormatStyle(JanusLayoutReader node, string key, ButtonBarFormatStyle style) 
        {
	        style.Reset();
	        node.DeserializeObject(key, style);
        }
    }
}
