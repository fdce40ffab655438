/*
 * Gives the explorer bar control its appearance, its layout persistence and the measurements its
 * layout pass relies on. DeserializeAux restores colors, format styles, visual style settings,
 * margins and the group collection from a layout reader; LoadLayoutFile and SaveLayoutFile wrap
 * that for XML streams and pick the normal layout afterwards. InitializeMembers builds the format
 * styles, the group collection and the hidden vertical scroll bar, and ValidateLicense checks the
 * license under a lock on LicenseManager. ApplyVisualStyle clears the shared measuring state
 * (minimumWrapWidth, itemsMeasured) so the next layout re-measures, and MeasureItemHeight and
 * GetGroupHeaderHeight depend on that state. Painting picks either a lazily built theme renderer
 * or the background format style, clipped to innerBounds from ComputeInnerBounds.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Threading;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using Janus.Windows.Common;
using Janus.Windows.ExplorerBar.Design;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Represents an Explorer bar control.
	/// </summary>
	public partial class ExplorerBar: System.Windows.Forms.Control, IExplorerBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		#region ExplorerBar Declarations

		#region Private Members

        // Private Members.
		private ExplorerBarGroupCollection groups;
		private bool showFocusRectangle;
		private bool selectable;
		private ExplorerScrollBar scrollBar;
		/// <summary>
		/// Holds the result of LicenseManager.Validate and is filled by ValidateLicense on both the
		/// runtime and design-time paths.
		/// </summary>
		private ExplorerBarLicenseProvider.ExplorerBarLicenseInfo licenseInfo;
		/// <summary>
		/// Key passed to both LockContext and UnlockContext in ValidateLicense; the same object
		/// must be used for both calls or the context cannot be unlocked.
		/// </summary>
		private object licenseLockKey;
		private bool layoutLoaded;
		/// <summary>
		/// Client rectangle shrunk by borderOffset in ComputeInnerBounds; the themed gradients and
		/// tiled images use it as their full extent, so partial repaints line up with the whole
		/// control.
		/// </summary>
		private Rectangle innerBounds;
		/// <summary>
		/// Always 0, -1 or -2; it is negative because Rectangle.Inflate with a negative amount
		/// shrinks the rectangle on every side.
		/// </summary>
		private int borderOffset;
		/// <summary>
		/// Text areas narrower than this many pixels are measured on one line; ApplyVisualStyle
		/// resets it to 30.
		/// </summary>
		private int minimumWrapWidth;
		private bool itemsMeasured;
		/// <summary>
		/// Set by MeasureItemHeight when an item had less room than minimumWrapWidth; nothing in
		/// this file clears it.
		/// </summary>
		private bool singleLineForced;
		/// <summary>
		/// Built by InitializeImageList as 15x15 images; its first three images feed the
		/// VisualRenderer, so the list needs at least three images before any themed background is
		/// drawn.
		/// </summary>
		private ImageList themeImages;
		private ExplorerBarFormatStyle selectedItemFormatStyle;
		/// <summary>
		/// Read from layouts with a fallback of -1.
		/// </summary>
		private int alpha;
		private AlphaMode alphaMode;
		private int defaultGroupImageIndex;
		private int defaultItemImageIndex;
		private int groupSeparation;
		private int rightMargin;
		private int leftMargin;
		private int topMargin;
		private bool showGroupBorder;
		private int columnSeparation;
		private bool useMnemonic;
		/// <summary>
		/// Created on first themed background paint and reused afterwards.
		/// </summary>
		private VisualRenderer themeBuilder;
		/// <summary>
		/// Gate for IsThemedArea: with it false no area is treated as themed, whatever ThemedAreas
		/// holds.
		/// </summary>
		private bool enableWindowsThemes;

		#endregion

		#endregion

		#region ExplorerBar Methods

		#region Public Methods

		#region Instance Methods

		#region Deserialize and Serialize

		/// <summary>
		/// Restores the whole appearance from a layout reader; each GetPropertyValue call supplies
		/// the fallback value used for a missing entry, and the method ends with ApplyVisualStyle
		/// so the next layout re-measures with the restored values.
		/// </summary>
		private void DeserializeAux(JanusLayoutReader reader)
		{
			this.BackColor = (Color)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓊᓌᓔᒬᓘᓕᓘᓛ"), typeof(Color), SystemColors.Window);
			this.blendColor = (Color)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓕᓎᓗᓍᒬᓘᓕᓘᓛ"), typeof(Color), SystemColors.Window);
			// The existing format style objects are passed in and not reassigned, so the control
			// keeps the same style instances after loading.
			this.Deserialize(reader, StringDecoder.Decode("ᒰᓛᓘᓞᓙᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.GroupsFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒱᓘᓟᓎᓛᒰᓛᓘᓞᓙᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.HoverGroupFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒱᓘᓟᓎᓛᒲᓝᓎᓖᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.HoverItemFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒱᓘᓟᓎᓛᒼᓙᓎᓌᓒᓊᓕᒰᓛᓘᓞᓙᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.HoverSpecialGroupFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.ItemsFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒼᓙᓎᓌᓒᓊᓕᒰᓛᓘᓞᓙᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.SpecialGroupsFormatStyle);
			this.Deserialize(reader, StringDecoder.Decode("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.BackgroundFormatStyle);

			// Goes through the VisualStyle setter, which maps Default to Standard and, on a
			// change, calls InitColors and ApplyVisualStyle.
			this.VisualStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎ"), typeof(VisualStyle), VisualStyle.Standard);
			reader.DeserializeObject(StringDecoder.Decode("ᒿᓒᓜᓞᓊᓕᒼᓝᓢᓕᓎᒪᓛᓎᓊᓜ"), this.VisualStyleAreas);
			// Written straight to the field, so no range check runs on the stored value.
			this.alpha = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒪᓕᓙᓑᓊ"), typeof(int), -1);
			this.alphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Opaque);
			this.BackColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓊᓌᓔᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Empty);
			this.BackgroundImage = (Image)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), typeof(Image), null);
			this.imageDrawMode = (ImageDrawMode)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), typeof(ImageDrawMode), ImageDrawMode.Stretched);
			this.borderStyle = (BorderStyle)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒫᓘᓛᓍᓎᓛᒼᓝᓢᓕᓎ"), typeof(BorderStyle), BorderStyle.SunkenLight3D);
			// Falls back to a single column when the layout has no entry.
			this.columns = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒬᓘᓕᓞᓖᓗᓜ"), typeof(int), 1);
			this.defaultBlend = (float)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), typeof(float), 0f);
			this.defaultGroupImageIndex = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒭᓎᓏᓊᓞᓕᓝᒰᓛᓘᓞᓙᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
			this.defaultItemImageIndex = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒭᓎᓏᓊᓞᓕᓝᒲᓝᓎᓖᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
			this.effect = (Effect)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒮᓏᓏᓎᓌᓝ"), typeof(Effect), Effect.Fade);
			this.ForeColor = (Color)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒯᓘᓛᓎᒬᓘᓕᓘᓛ"), typeof(Color), System.Windows.Forms.Control.DefaultForeColor);
			this.foreColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒯᓘᓛᓎᒬᓘᓕᓘᓛᒪᓕᓙᓑᓊᒶᓘᓍᓎ"), typeof(AlphaMode), AlphaMode.Empty);

			// The old groups are cleared and a fresh collection owned by this control replaces
			// them; when the layout has no group entry the control ends up with no groups.
			PropertyValue pv2 = reader[StringDecoder.Decode("ᒰᓛᓘᓞᓙᓜ")];
			this.groups.Clear();
			this.groups = new ExplorerBarGroupCollection(this);
			if (pv2 != null)
				pv2.DeserializeObject(this.groups);

			// Spacing and margins fall back to 10 between groups and columns and 6 for the left,
			// right and top margins.
			this.groupSeparation = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒰᓛᓘᓞᓙᒼᓎᓙᓊᓛᓊᓝᓒᓘᓗ"), typeof(int), 10);
			this.imageSize = (Size)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒲᓖᓊᓐᓎᒼᓒᓣᓎ"), typeof(Size), Size.Empty);
			this.areaOwnDraw = (OwnerDrawnArea)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒸᓠᓗᓎᓛᒭᓛᓊᓠᓗᒪᓛᓎᓊ"), typeof(OwnerDrawnArea), OwnerDrawnArea.None);
			this.rightMargin = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒻᓒᓐᓑᓝᒶᓊᓛᓐᓒᓗ"), typeof(int), 6);
			this.leftMargin = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒵᓎᓏᓝᒶᓊᓛᓐᓒᓗ"), typeof(int), 6);
			this.topMargin = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒽᓘᓙᒶᓊᓛᓐᓒᓗ"), typeof(int), 6);
			this.showGroupBorder = (bool)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒼᓑᓘᓠᒰᓛᓘᓞᓙᒫᓘᓛᓍᓎᓛ"), typeof(bool), true);
			this.enableToolTips = (bool)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒼᓑᓘᓠᒽᓘᓘᓕᒽᓒᓙᓜ"), typeof(bool), true);
			this.areaThemed = (ThemedArea)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒽᓑᓎᓖᓎᓍᒪᓛᓎᓊᓜ"), typeof(ThemedArea), ThemedArea.All);
			this.verticalScrollBarMode = (VerticalScrollBar)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒿᓎᓛᓝᓒᓌᓊᓕᒼᓌᓛᓘᓕᓕᒫᓊᓛ"), typeof(VerticalScrollBar), VerticalScrollBar.Automatic);
			this.columnSeparation = (int)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒬᓘᓕᓞᓖᓗᒼᓎᓙᓊᓛᓊᓝᓒᓘᓗ"), typeof(int), 10);
			this.useMnemonic = (bool)JanusLayoutReader.GetPropertyValue(reader, StringDecoder.Decode("ᒾᓜᓎᒶᓗᓎᓖᓘᓗᓒᓌ"), typeof(bool), true);

			// The watermark is reset before reading so settings from the previous state are not
			// kept when this layout carries only part of them.
			this.ResetWatermarkImage();
			reader.DeserializeObject(StringDecoder.Decode("ᓀᓊᓝᓎᓛᓖᓊᓛᓔᒲᓖᓊᓐᓎ"), this.WatermarkImage);
			reader.DeserializeObject(StringDecoder.Decode("ᒼᓌᓛᓘᓕᓕᒫᓊᓛᒼᓝᓢᓕᓎ"), this.ScrollBarStyle);
		    // Clears the measuring state and repaints so item heights and wrap decisions are
		    // recomputed for the loaded fonts and styles.
		    ApplyVisualStyle();
		}

        /// <summary>
        /// Saves the Layout of ExplorerBar to a specified writer.
        /// </summary>
        /// <param name="writer">The writer used to save the layout.</param>
        internal void SaveLayout(JanusLayoutWriter writer)
        {
            // Writes the control's own properties through the shared Serialize path; LoadLayout is
            // its counterpart.
            this.Serialize(writer);
        }

        /// <summary>
        /// Loads the Layout of ExplorerBar from a specified reader.
        /// </summary>
        /// <param name="reader">The reader used to load the layout.</param>
        internal void LoadLayout(JanusLayoutReader reader)
        {
            this.DeserializeAux(reader);
        }
        
        /// <summary>
		/// Loads the control's layout from a specified stream that contains the XML context.
		/// </summary>
		/// <param name="stream">A Stream to load XML layout from.</param>
		public void LoadLayoutFile(Stream stream)
		{
			// Nothing on the control changes when the stream lacks the root entry, because every
			// step below sits inside the null check.
			var reader = JanusLayoutReader.FromStream(stream);
			PropertyValue pv = reader[StringDecoder.Decode("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝᒯᓒᓕᓎ")];
			if (pv != null)
			{
				// The current layout is dropped before the base properties are read, and set again
				// only after the layout collection has been reloaded.
				this.CurrentLayout = null;
				JanusLayoutReader r = pv.GetLayoutReader();
                LoadLayout(r);

				// Layouts from the file replace all existing ones; a file without a layouts entry
				// leaves the collection empty.
				this.layouts.Clear();
				pv = r[StringDecoder.Decode("ᒵᓊᓢᓘᓞᓝᓜ")];
				if (pv != null)
					pv.DeserializeObject(this.layouts);

				// When the file has a normal layout it becomes current; otherwise LayoutLoad is
				// raised here so handlers still hear that loading finished.
				ExplorerBarLayout layout = this.layouts.GetNormalLayout();
				if (layout != null)
					this.CurrentLayout = layout;
				else
				{
					this.CurrentLayout = null;
					this.OnLayoutLoad(EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// Saves the control's layout to a specified stream that contains the XML context.
		/// </summary>
		/// <param name="stream">A Stream to XML load layout to.</param>
		public void SaveLayoutFile(Stream stream)
		{
			// The current layout is updated first so the stored layouts match what the control
			// shows now.
			if (this.CurrentLayout != null)
				this.CurrentLayout.Update();

			// The root entry wraps the control itself with the same key that LoadLayoutFile looks
			// up, so a saved file can be read back.
			var pv = new PropertyValue(StringDecoder.Decode("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝᒯᓒᓕᓎ"), this)
			             {
			                 LayoutType = 
			                     StringDecoder.Decode(
			                         "ᒳᓊᓗᓞᓜᒗᓀᓒᓗᓍᓘᓠᓜᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛ")
			             };
		    var writer = new JanusLayoutWriter(pv, true);
			writer.FillStream(stream);
		}

		#endregion

		#region Private Members

		/// <summary>
		/// At runtime, validation runs under a lock on the LicenseManager type with a temporary
		/// RuntimeLicenseContext; the nested finally blocks restore the caller's context and
		/// release the lock even when Validate throws. In design mode it validates directly against
		/// the current context.
		/// </summary>
		private void ValidateLicense()
		{
			if (LicenseManager.CurrentContext.UsageMode == LicenseUsageMode.Runtime)
			{
				LicenseContext currentLicContext;
				Monitor.Enter(typeof(LicenseManager));
				try
				{
					// Save the current licensing context for restoration after our manipulation
					currentLicContext = LicenseManager.CurrentContext;
					try
					{
						// Set the current license context to a nonrestrictive context
						LicenseManager.CurrentContext = new RuntimeLicenseContext();
						// LockContext keeps other code from changing CurrentContext until
						// UnlockContext is called with the same key.
						LicenseManager.LockContext(this.licenseLockKey);
						this.licenseInfo = (ExplorerBarLicenseProvider.ExplorerBarLicenseInfo)LicenseManager.Validate(typeof(ExplorerBar), this);
					}
					finally
					{
						// Explicitly revoke the context, then restore the original context after the object has been created
						LicenseManager.UnlockContext(this.licenseLockKey);
						LicenseManager.CurrentContext = currentLicContext;
					}
				}
				finally
				{
					Monitor.Exit(typeof(LicenseManager));
				}
			}
			else
				this.licenseInfo = (ExplorerBarLicenseProvider.ExplorerBarLicenseInfo)LicenseManager.Validate(typeof(ExplorerBar), this);
		}

		/// <summary>
		/// Order matters here: visualStyleAreas and groups must exist before ApplyVisualStyle and
		/// the BackColor setter run, and the format styles are created after them.
		/// </summary>
		private void InitializeMembers()
		{
			// Members.
			this.layoutLoaded = false;

            this.visualStyleAreas = new ExplorerBarVisualStyleAreas(this);
            this.groups = new ExplorerBarGroupCollection(this);
			this.borderStyle = BorderStyle.SunkenLight3D;
			this.ApplyVisualStyle();
			this.BackColor = SystemColors.Window;

			this.layouts = new ExplorerBarLayoutCollection(this);

			// Style.
			this.backgroundFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.ControlBackground);
			this.groupsFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.Group);
			this.hoverGroupFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.None);
			this.hoverItemFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.Hot);
			this.selectedItemFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.Selected);
			// Hovered items are underlined by default on top of the Hot predefined style.
			this.hoverItemFormatStyle.FontUnderline = TriState.True;
			this.itemsFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.GroupBackground);
			this.hoverSpecialGroupFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.None);
			this.specialGroupsFormatStyle = new ExplorerBarFormatStyle(this, PredefinedStyle.SpecialGroup);
			// Goes through the setter, which turns on ControlStyles.Selectable when the value
			// changes.
			this.Selectable = true;

			// Scroll Bar.
		    this.scrollBar = new ExplorerScrollBar(ScrollBarType.Vertical);
			this.scrollBar.Visible = false;
			this.scrollBar.AddScrollHandler(new EventHandler(this.panel_Scroll));
			this.scrollBar.VisibleChanged += this.Scroller_OnVisibleChanged;
			this.scrollBar.MouseDown += this.Scroller_OnMouseDown;
			this.scrollBar.MouseMove += this.Scroller_OnMouseMove;
			this.scrollBar.MouseUp += this.Scroller_OnMouseUp;
			this.Controls.Add(this.scrollBar);
		}

		/// <summary>
		/// Reapplies a style's defaults only when its visual style differs, so repeated calls leave
		/// changes made after the last switch alone.
		/// </summary>
		private void ApplyStyleDefaults(ExplorerBarFormatStyle e, VisualStyle visualStyle)
		{
			if (e.visualStyle != visualStyle)
				e.ApplyVisualStyle(visualStyle);
		}

        /// <summary>
        /// Applies the current Visual Style.
        /// </summary>
        /// <param name="area">Id of the area which Visual Style has been modified.</param>
        internal void ApplyVisualStyle(ExplorerArea area)
		{
			// A border change alters innerBounds and the space left for items, so it takes the
			// full reset path.
			if (area == ExplorerArea.Border)
				this.ApplyVisualStyle();
			else
			{
				// GetVisualStyle resolves the style actually in effect for the area, which the
				// switch then pushes into the matching format styles.
				VisualStyle visualStyle = this.GetVisualStyle(area);
                switch (area)
				{
					case ExplorerArea.Background:
						// Background.
						this.ApplyStyleDefaults(this.BackgroundFormatStyle, visualStyle);
						break;

					// Header height depends on the visual style (see GetGroupHeaderHeight), so a
					// header change also resets measurement; both normal and special group styles
					// are updated.
					case ExplorerArea.GroupHeader:
						this.ApplyStyleDefaults(this.GroupsFormatStyle, visualStyle);
						this.ApplyStyleDefaults(this.SpecialGroupsFormatStyle, visualStyle);
						this.ApplyVisualStyle();
						break;

					case ExplorerArea.Items:
						this.ApplyStyleDefaults(this.ItemsFormatStyle, visualStyle);
						break;

					case ExplorerArea.HoverItem:
						this.ApplyStyleDefaults(this.HoverItemFormatStyle, visualStyle);
						break;

					case ExplorerArea.SelectedItem:
						this.ApplyStyleDefaults(this.SelectedItemFormatStyle, visualStyle);
						break;
				}

				// Areas not listed in the switch only get a repaint.
				this.Invalidate(true);
			}
		}

		/// <summary>
		/// Applies the current Visual Style
		/// </summary>
        internal void ApplyVisualStyle()
		{
			// Reset.
			this.minimumWrapWidth = 30;
			this.itemsMeasured = false;

			// Update.
			this.Update();
			// Passing true also repaints child controls such as the scroll bar.
			this.Invalidate(true);
		}

		private void InitializeImageList()
		{
			// The container owns the image list and is disposed in Dispose; magenta pixels in the
			// theme bitmaps are drawn transparent.
			this.components = new Container();
            this.themeImages = new ImageList(this.components) { ColorDepth = ColorDepth.Depth8Bit, ImageSize = new Size(15, 15), TransparentColor = Color.Magenta };
		}

		/// <summary>
		/// Merges the group's own style over the main style, and the hover style on top when the
		/// group has focus, then adds padding to the font height; for a 15-pixel font this gives 22
		/// under VisualStyle.Office2003 and 27 otherwise.
		/// </summary>
		private int GetGroupHeaderHeight(Graphics g, ExplorerBarGroup group, ExplorerBarFormatStyle mainStyle)
		{
			int gh;

			// Compute style.
			ExplorerBarFormatStyle formatStyle = mainStyle.Merge(group.FormatStyle);
			if ((group.State & ItemState.Focus) != 0)
				formatStyle = formatStyle.Merge(this.hoverGroupFormatStyle);

			// Default value.
			Font font = formatStyle.GetFont(this.Font);
			gh = (int)font.GetHeight(g);

			if (this.GetVisualStyle(ExplorerArea.GroupHeader) == VisualStyle.Office2003)
				return gh + 7;
			else
				return gh + 12;
		}

		/// <summary>
		/// Sizes are tried in order: the control-wide imageSize, the item's icon, the item's image,
		/// the image list's size, then 16x16; a set imageSize overrides any per-item size.
		/// </summary>
		private Size GetItemIconSize(ExplorerBarItem item)
		{
			// Compute icon size.
			if (this.imageSize != Size.Empty)
				return this.imageSize;
			else
            {
                if (item.Icon != null)
					return item.Icon.Size;
				else
                {
                    if (item.Image != null)
						return item.Image.Size;
					else
                    {
						if (this.imageList != null)
                            return this.imageList.ImageSize;
                        else
							return new Size(16, 16);
					}
				}
			}
		}

		/// <summary>
		/// Same fallback order as for items, minus the control-wide imageSize, which groups do not
		/// use.
		/// </summary>
		private Size GetGroupIconSize(ExplorerBarGroup group)
		{
			// Compute icon size.
            if (group.Icon != null)
				return group.Icon.Size;
			else
            {
                if (group.Image != null)
					return group.Image.Size;
				else
                {
                    if (this.imageList != null)
                        return this.imageList.ImageSize;
                    else
						return new Size(16, 16);
				}
			}
		}

		/// <summary>
		/// Returns the taller of the text and icon heights plus 4 pixels of padding. Example: width
		/// 200 with scroll bar room gives 198, indent 10 gives 188, a 16-pixel side icon leaves
		/// 172; with word wrap on and 172 not below minimumWrapWidth the text wraps at 172. When
		/// the width drops to zero or below, no text is measured and only the icon height plus 4 is
		/// returned.
		/// </summary>
		private int MeasureItemHeight(Graphics g, ExplorerBarItem item, ExplorerBarFormatStyle style, int itemWidth, bool givingSpaceForScrollbar)
		{
			int height = 0;

			// Remove scrollbar width.
			if (givingSpaceForScrollbar)
				itemWidth -= 2;

			// Remove Padding.
			if (item.Indent != 0)
				itemWidth -= item.Indent;

			// Remove icon width.
			Size iconSize = this.GetItemIconSize(item);
			int iconHeight = iconSize.Height;
			// Only an image that is not centered and that SelectImage actually returns takes
			// horizontal room from the text.
			if (item.ImageAlignment != Alignment.Center && this.SelectImage(item) != null)
				itemWidth -= iconSize.Width;

			// Compute size.
			if (itemWidth > 0)
            {
                var strFormat = new StringFormat();

				// Support for hotkey.
				if (this.useMnemonic)
					strFormat.HotkeyPrefix = HotkeyPrefix.Show;

				// In case of more than one line
				strFormat.LineAlignment = StringAlignment.Center;
				strFormat.FormatFlags |= StringFormatFlags.FitBlackBox;

				// Include trailing spaces in the measurement.
				strFormat.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;

				// Get font.
				Font font = style.GetFont(this.Font);

				// Narrow items are also forced onto one line: with minimumWrapWidth 30 an item
				// left with 20 pixels sets singleLineForced and is measured unwrapped even if
				// WordWrap is on.
				if (itemWidth < this.minimumWrapWidth || (!item.WordWrap))
				{
					// Just Measure For One Line.
					if (itemWidth < this.minimumWrapWidth)
						this.singleLineForced = true;

					// The item records whether its text wraps so painting can use the same choice
					// as measurement.
					item.SetTextWrapped(false);
					strFormat.FormatFlags |= StringFormatFlags.NoWrap;
					// With NoWrap and a layout width of 0 the text is measured as one unbroken
					// line.
					height = (int)g.MeasureString(item.Text, font, 0, strFormat).Height;
				}
				else
				{
					// Measure The Layout For WordWrap.
					item.SetTextWrapped(true);
					strFormat.FormatFlags |= StringFormatFlags.FitBlackBox;
					height = (int)g.MeasureString(item.Text, font, itemWidth, strFormat).Height;
				}
			}

			// An icon taller than the text sets the row height, so a 16-pixel icon beside 13-pixel
			// text yields 20.
			if (iconHeight > height)
				height = iconHeight;

			return height + 4;
		}

		/// <summary>
		/// When BorderStyle is None the result is None. Otherwise a VisualStyle.Office2003 border
		/// area, set explicitly or reached through Default on the control's style, is drawn Flat,
		/// and any other case returns the chosen style unchanged.
		/// </summary>
		internal BorderStyle EffectiveBorderStyle
		{
			get
			{
				if (this.BorderStyle == BorderStyle.None)
					return this.borderStyle;
				else
				{
	                if (this.VisualStyleAreas.BorderStyle == VisualStyle.Office2003 || (this.VisualStyleAreas.BorderStyle == VisualStyle.Default && this.VisualStyle == VisualStyle.Office2003))
						return BorderStyle.Flat;
					else
						return this.BorderStyle;
				}
			}
		}

		internal bool IsThemedArea(ThemedArea area)
		{
            // Both conditions must hold: themes enabled on the control and the area's bit present
            // in ThemedAreas.
            if (this.enableWindowsThemes && (this.ThemedAreas & area) != 0)
				return true;
			else
				return false;
		}

        internal bool IsOwnerDrawnArea(OwnerDrawnArea area)
		{
			// Flag test: a value combining several areas returns true if any one of them is owner
			// drawn.
			if ((this.areaOwnDraw & area) != 0)
				return true;
			else
				return false;
		}

        /// <summary>
        /// Fills rect with the themed background at the given alpha, or with BackColor at that
        /// alpha when the background is not themed; Color.FromArgb needs alpha between 0 and 255.
        /// </summary>
        internal void DrawBackground(Graphics g, Rectangle rect, int alpha)
		{
			Brush brush = null;

			// Invalid parameters.
			if (rect.Width <= 0 || rect.Height <= 0)
				return;

			// Use theme.
            if (this.IsThemedArea(ThemedArea.Background) && this.BackgroundThemeStyle != Janus.Windows.ExplorerBar.BackgroundThemeStyle.None)
            {
				// Try to load theme.
				if (this.themeBuilder == null)
					this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);

				// Draw.
                switch (this.backgroundTheme)
				{
                    case Janus.Windows.ExplorerBar.BackgroundThemeStyle.GroupHeader:
                        // Gradients use innerBounds as their extent and rect as the clip, so a
                        // small repaint shows the matching slice of the full gradient.
                        this.themeBuilder.DrawGradientBackground(g, this.innerBounds, rect, false, alpha);
						break;

                    case Janus.Windows.ExplorerBar.BackgroundThemeStyle.ControlBackground:
						// An angle of 90 degrees runs the gradient from the top of innerBounds to
						// the bottom.
						brush = new LinearGradientBrush(this.innerBounds, Color.FromArgb(alpha, this.themeBuilder.BackgroundStartColor), Color.FromArgb(alpha, this.themeBuilder.BackgroundEndColor), 90f);
						g.FillRectangle(brush, rect);
						break;

                    case Janus.Windows.ExplorerBar.BackgroundThemeStyle.Items:
                        brush = new SolidBrush(Color.FromArgb(alpha, this.themeBuilder.GroupBackColor));
						g.FillRectangle(brush, rect);
						break;

                    case Janus.Windows.ExplorerBar.BackgroundThemeStyle.GroupHeaderInverted:
                        this.themeBuilder.DrawInvertedGradientBackground(g, this.innerBounds, rect, true, alpha);
						break;

                    case Janus.Windows.ExplorerBar.BackgroundThemeStyle.SpecialGroupHeader:
                        this.themeBuilder.DrawGradientBackground(g, this.innerBounds, rect, true, alpha);
						break;
				}
			}
			else
            {
				// Use style.
				brush = new SolidBrush(Color.FromArgb(alpha, this.BackColor));
				g.FillRectangle(brush, rect);
			}

			// Release.
			if (brush != null)
            {
				brush.Dispose();
				brush = null;
			}
		}

		/// <summary>
		/// Paints in three layers: themed or format-style background, then the background image,
		/// then the watermark, which is drawn last so it sits above the others.
		/// </summary>
		private void DrawBackground(Graphics g, Rectangle rect)
		{
			Brush brush = null;

			// Background Style for Visual Style.
            if (this.IsThemedArea(ThemedArea.Background) && this.BackgroundThemeStyle != Janus.Windows.ExplorerBar.BackgroundThemeStyle.None)
            {
				if (this.themeBuilder == null)
					this.themeBuilder = new VisualRenderer(this.themeImages.Images[0], this.themeImages.Images[1], this.themeImages.Images[2]);

				this.DrawControlBackground(g,
					this.BackgroundThemeStyle,
					this.innerBounds,
					rect,
                    ExplorerArea.Background,
					false,
					false,
					this.Enabled,
					false);
			}
            else
            {
				// The brush is sized to the full client rectangle so gradients stay fixed while
				// only rect is filled, and it is released right after use.
				brush = this.backgroundFormatStyle.GetBackgroundBrush(this.ClientRectangle);
				if (brush != null)
                {
					g.FillRectangle(brush, rect);
					this.backgroundFormatStyle.ReleaseBackgroundBrush();
				}
			}

			// Draw background image.
            if (this.BackgroundImage != null)
            {
                switch (this.imageDrawMode)
				{
                    case ImageDrawMode.Centered:
                        // Centered and stretched images are placed against the client rectangle,
                        // while tiling starts from innerBounds inside the border.
                        this.DrawCenteredImage(g, this.BackgroundImage, this.ClientRectangle, rect);
						break;

                    case ImageDrawMode.Stretched:
                        DrawStretchedImage(g, this.BackgroundImage, this.ClientRectangle, rect);
						break;

                    case ImageDrawMode.Tiled:
						this.DrawTiledImage(g, this.BackgroundImage, this.innerBounds, rect);
						break;
				}
			}

			// Draw watermark image.
            this.WatermarkImage.RenderImage(g, rect);
		}

		/// <summary>
		/// Shrinks the client rectangle by the border width. Example: a 200x100 client with an
		/// unthemed Sunken border gets offset -2 and becomes 196x96 at (2,2); a themed border uses
		/// 1 pixel under VisualStyle.Office2003 and 2 otherwise.
		/// </summary>
		private void ComputeInnerBounds()
		{
            this.innerBounds = ClientRectangle;
            if (this.EffectiveBorderStyle == BorderStyle.None)
            {
                this.borderOffset = 0;
            }
            else
            {
                if (!this.IsThemedArea(ThemedArea.Border))
                {
                    if (this.EffectiveBorderStyle == BorderStyle.Sunken || this.EffectiveBorderStyle == BorderStyle.Raised)
                        this.borderOffset = -2;
                    else
                        this.borderOffset = -1;
                }
                else
                {
                    if (this.VisualStyleAreas.BorderStyle == VisualStyle.Office2003 || (this.VisualStyleAreas.BorderStyle == VisualStyle.Default && this.VisualStyle == VisualStyle.Office2003))
                        this.borderOffset = -1;
                    else
                        this.borderOffset = -2;
                }
            }
            this.innerBounds.Inflate(this.borderOffset, this.borderOffset);
		}

		#endregion

		#endregion

		#endregion

		#endregion

		#region ExplorerBar Properties

		#region Public Properties

		#region DesignTime

		#region Appearance

        /// <summary>
        /// Returns the ExplorerBarAreasStyle object used to specify the Style for the areas in the ExplorerBar control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("Returns the ExplorerBarAreasStyle object used to specify the Style for the areas in the ExplorerBar control.")]
        public ExplorerBarVisualStyleAreas VisualStyleAreas
        {
            // Read-only; with Content serialization the designer writes the object's inner
            // properties rather than a new instance.
            get { return this.visualStyleAreas; }
        }

        /// <summary>
        /// Specifies how the background image of the ExplorerBar is drawn.
        /// </summary>
        [DefaultValue(ImageDrawMode.Stretched)]
        [Description("Specifies how the background image of the ExplorerBar is drawn.")]
        public ImageDrawMode BackgroundImageDrawMode
        {
            get { return this.imageDrawMode; }
            set
            {
                // Values outside the enumeration raise InvalidEnumArgumentException before
                // anything changes.
                if (!Enum.IsDefined(typeof(ImageDrawMode), value))
                    throw new InvalidEnumArgumentException();

                if (value != this.imageDrawMode)
                {
                    this.imageDrawMode = value;
                    this.Invalidate(true);
                }
            }
        }

        #endregion

        #region Behavior

        /// <summary>
        /// Specifies which corner of the groups' header should be rounded
        /// </summary>
        [DefaultValue(HeaderRoundCorners.UseDefault)]
        [Description("Specifies which corner of the groups' header should be rounded")]
        public HeaderRoundCorners HeaderRoundedCorners
        {
            get { return this.headerRoundCorners; }
            set
            {
                if (this.headerRoundCorners != value)
                {
                    this.headerRoundCorners = value;
                    // Repaints only this control, not its children.
                    Invalidate();
                }
            }
        }

        /// <summary>
        /// Indicates whether the control should display focus rectangles.
        /// </summary>
        [DefaultValue(true)]
        [Description("Indicates whether the control should display focus rectangles.")]
        public bool ShowFocusRectangle
        {
            get { return this.showFocusRectangle; }
            set
            {
                if (this.showFocusRectangle != value)
                {
                    this.showFocusRectangle = value;
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Indicates whether this control can be selected.
        /// </summary>
        [DefaultValue(true)]
        public bool Selectable
        {
            get { return this.selectable; }
            set
            {
                if (this.selectable != value)
                {
                    this.selectable = value;
                    // Turning selection off also clears the active group and item so nothing stays
                    // highlighted on a control that cannot take focus.
                    if (!this.selectable)
                    {
                        this.SetStyle(ControlStyles.Selectable, false);

                        if (this.activeGroup != null)
                            this.SetActiveGroup(null);
                        if (this.activeItem != null)
                            this.SetActiveItem(null);
                    }
                    else
                        this.SetStyle(ControlStyles.Selectable, true);
                }
            }
        }

        /// <summary>
        /// Specifies the the appearance for the ExplorerBar control.
        /// </summary>
        [DefaultValue(VisualStyle.Standard)]
        [Description("Specifies the the appearance for the ExplorerBar control.")]
        public VisualStyle VisualStyle
        {
            get { return this.visualStyle; }
            set
            {
                if (!Enum.IsDefined(typeof(VisualStyle), value))
                    throw new InvalidEnumArgumentException();
                
                // Default is stored as Standard, so the getter never returns Default.
                if (value == VisualStyle.Default)
                    value = VisualStyle.Standard;

                if (this.visualStyle != value)
                {
                    this.visualStyle = value;
                    // Colors are reinitialized before the layout reset so repainting uses the new
                    // style's colors.
                    this.InitColors();
                    this.ApplyVisualStyle();
                }
            }
        }

        /// <summary>
        /// Represents the style used to draw the vertical scroll bar.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Description("Represents the style used to draw the vertical scroll bar.")]
        public ControlStyle ScrollBarStyle
        {
            // Delegates to the scroll bar, whose style object lives as long as the scroll bar
            // does.
            get { return this.scrollBar.Style; }
        }

        #endregion

        #endregion

        #region BorderStyle

        /// <summary>
        /// Represents the ExplorerBar's border style.
        /// </summary>
        [DefaultValue(BorderStyle.SunkenLight3D)]
        [Description("Represents the ExplorerBar's border style.")]
        public BorderStyle BorderStyle
        {
            get { return this.borderStyle; }
            set
            {
                if (this.borderStyle != value)
                {
                    this.borderStyle = value;
                    // A border change affects innerBounds and the width left for items, so the
                    // full reset and re-measure runs, not just a repaint.
                    ApplyVisualStyle();
                }
            }
        }

        #endregion

        #region Groups

        /// <summary>
        /// Represents the collection of the ExplorerBarGroup objects contained in this ExplorerBar.
        /// </summary>
        [Editor(typeof(GroupEditor), typeof(UITypeEditor))]
        [Description("Represents the collection of the ExplorerBarGroup objects contained in this ExplorerBar.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ExplorerBarGroupCollection Groups
        {
            get { return this.groups; }
        }

        #endregion

        #region Advanced

        /// <summary>
        /// The ShouldSerializeBlendColor and ResetBlendColor pair below gives the designer
        /// SystemColors.Window as this property's default.
        /// </summary>
        [Description("Represents the color that blends with the BackColor and BackColorGradient " +
                     "properties of the ExplorerBarFormatStyle when its Blend or BlendGradient properties are not zero.")]
        public Color BlendColor
        {
            get { return this.blendColor; }
            set
            {
                if (!this.blendColor.Equals(value))
                {
                    this.blendColor = value;
                    this.Invalidate(true);
                }
            }
        }

        /// <summary>
        /// Internal use only.
        /// </summary>
        public bool ShouldSerializeBlendColor()
        {
            return !this.blendColor.Equals(SystemColors.Window);
        }

        /// <summary>
        /// Internal use only.
        /// </summary>
        public void ResetBlendColor()
        {
            this.BlendColor = SystemColors.Window;
        }

        /// <summary>
        /// The color of the control's border when its style is flat.
        /// </summary>
        [Description("The color of the control's border when its style is flat.")]
        public Color FlatBorderColor
        {
            get { return this.flatBorderColor; }
            set
            {
                if (!FlatBorderColor.Equals(value))
                {
                    this.flatBorderColor = value;
                    // The scroll bar frame takes the same color so its outline matches the
                    // control's flat border.
                    this.ScrollBarStyle.SetScrollBarFrameColor(this.flatBorderColor);
                    this.Invalidate(true);
                }
            }
        }

        /// <summary>
        /// Internal use only.
        /// </summary>
        public bool ShouldSerializeFlatBorderColor()
        {
            // SystemColors.ControlDark is treated as the default: only other colors are written to
            // designer code.
            return !FlatBorderColor.Equals(SystemColors.ControlDark);
        }

        /// <summary>
        /// Internal use only.
        /// </summary>
        public void ResetFlatBorderColor()
        {
            this.FlatBorderColor = SystemColors.ControlDark;
        }

        /// <summary>
        /// Indicates the default percentage of the BlendColor to use with the ExplorerBarFormatStyle objects
        /// associated with this ExplorerBar.
        /// </summary>
        [Description("Indicates the default percentage of the BlendColor to use with the ExplorerBarFormatStyle objects associated with this ExplorerBar.")]
        [DefaultValue(0f)]
        public float DefaultBlend
        {
            get { return this.defaultBlend; }
            set
            {
                // Accepts 0 through 1, plus -1 as a request for the default, which is stored as 0;
                // for example 0.5 is kept, 1.5 throws and -1 becomes 0.
                if (value < 0f || value > 1f)
                    if (value != -1f)
                        throw new ArgumentOutOfRangeException();
                if (value == -1f)
                    value = 0f;
                if (value != this.defaultBlend)
                {
                    this.defaultBlend = value;
                    this.Invalidate(true);
                }
            }
        }

        #endregion

		#endregion


		#endregion

		#region ExplorerBar Events

        /// <summary>
        /// Dispose the control.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components is created only by InitializeImageList, so it may still be null here.
            if (disposing)
                if (components != null)
                    components.Dispose();

            base.Dispose(disposing);
        }
		#endregion
	}
}
