using System;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Janus.Windows.ExplorerBar.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;


namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Represents an area in the <see cref="ExplorerBar"/> control that acts as a container for <see cref="ExplorerBarItem"/> objects.
	/// </summary>
	[TypeConverter(typeof(ExplorerBarGroupConverter))]
	[DefaultProperty("Text")]
	public partial class ExplorerBarGroup : ExplorerBarBase, IJanusXmlLayoutsSupport, IExplorerBarOwner
	{
		#region Private Members

		internal int index;
		private int columnSpan = 1;
		internal ExplorerBarGroupCollection collection=null;
		internal bool container = false;
		private int headerHeight = -1;
		private int containerHeight = -1;
		internal ExplorerBarContainerControl containerControl=null;
		private object tag=null;
		private Icon icon= null;
		private Rectangle imageBounds = Rectangle.Empty;
		private Rectangle textBounds = Rectangle.Empty;
		private string tagString = "";
		private string key = string.Empty;
		private Alignment textAlignment = Alignment.Near;
		private Alignment imageAlignment=Alignment.Near;
		private bool enabled=true;
		private bool visible=true;
		private ItemState state=ItemState.Normal;
		private Rectangle headerBounds = Rectangle.Empty;
		private ButtonAlignment buttonAlignment=ButtonAlignment.Right;
		private Cursor cursor = null;
		private bool expandable = true;
		private int collapsedButtonImageIndex = -1;
		private int expandButtonImageIndex = -1;
		private bool showCloseButton = false;
		private bool headerHot = false;
		private bool headerPressed = false;
		internal int mp = 17;
		private ExplorerBarItemCollection items=null;
		private Image image = null;
		private int focusImageIndex = -1;
		private int disabledImageIndex = -1;
		private int imageIndex = -1;
		private TriState showGroupBorder = TriState.Empty;
		private string text = "";
		private string toolTipText = "";
		private bool specialGroup = false;
		private Image backgroundImage = null;
		private ImageDrawMode backgroundImageDrawMode = ImageDrawMode.Stretched;
		private Rectangle containerBounds;
		internal bool expanded = true;
		private bool showGroupCaption = true;
		private ExplorerBarWatermarkImage watermarkImage;
		internal int k = 1;
		private ExplorerBarFormatStyle formatStyle;
		private ExplorerBarFormatStyle itemsFormatStyle;
		private Rectangle expandButtonBounds = Rectangle.Empty;
		private Rectangle closeButtonBounds = Rectangle.Empty;
		internal bool _collapsed;
		internal bool groupIsExpanding;
		internal int colStart;

		#endregion

		/// <summary>
		/// The group's Key is used as its layout identifier, so groups with the default empty key
		/// cannot be told apart by it.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return key; }
		}
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}
		/// <summary>
		/// Creates a new instance of the <see cref="ExplorerBarGroup"/> class.
		/// </summary>
		/// <param name="text">A <see cref="System.String"/> that represents the text of the group.</param>
		public ExplorerBarGroup(string text)
		{
			this.text = text;
			// Each group owns its item collection, which is created bound to this group.
			this.items = new ExplorerBarItemCollection(this);
			this.textAlignment = Alignment.Near;
		}

		/// <summary>
		/// Creates a new instance of the <see cref="ExplorerBarGroup"/> class.
		/// </summary>
		public ExplorerBarGroup()
		{
			this.text = "";
			this.items = new ExplorerBarItemCollection(this);
			this.textAlignment = Alignment.Near;
		}
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{

			this.showCloseButton = (bool)JanusLayoutReader.GetPropertyValue(info, "LockExpansion", typeof(bool), false);
			this.backgroundImage = (Image)JanusLayoutReader.GetPropertyValue(info, "BackgroundImage", typeof(Image), null);
			this.backgroundImageDrawMode = (ImageDrawMode)JanusLayoutReader.GetPropertyValue(info, "BackgroundImageDrawMode", typeof(ImageDrawMode), ImageDrawMode.Stretched);
			this.columnSpan = (int)JanusLayoutReader.GetPropertyValue(info, "ColumnSpan", typeof(int), 1);
			// Container is assigned through its property, so a group that is already in a
			// collection notifies it.
			this.Container = (bool)JanusLayoutReader.GetPropertyValue(info, "Container", typeof(bool), false);
			this.containerHeight = (int)JanusLayoutReader.GetPropertyValue(info, "ContainerHeight", typeof(int), -1);
			this.cursor = (Cursor)JanusLayoutReader.GetPropertyValue(info, "Cursor", typeof(Cursor), null);
			this.disabledImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "DisabledImageIndex", typeof(int), -1);
			this.enabled = (bool)JanusLayoutReader.GetPropertyValue(info, "Enabled", typeof(bool), true);
			this.expandable = (bool)JanusLayoutReader.GetPropertyValue(info, "Expandable", typeof(bool), true);
			this.buttonAlignment = (ButtonAlignment)JanusLayoutReader.GetPropertyValue(info, "ButtonAlignment", typeof(ButtonAlignment), ButtonAlignment.Right);
			this.expanded = (bool)JanusLayoutReader.GetPropertyValue(info, "Expanded", typeof(bool), true);
			this.focusImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "FocusImageIndex", typeof(int), -1);
			// The style is read through the FormatStyle getter, which creates it on first use.
			this.DeserializeFormatStyle(info, "FormatStyle", this.FormatStyle);
			this.headerHeight = (int)JanusLayoutReader.GetPropertyValue(info, "HeaderHeight", typeof(int), -1);
			this.DeserializeFormatStyle(info, "ItemsFormatStyle", this.ItemsFormatStyle);
			this.icon = (Icon)JanusLayoutReader.GetPropertyValue(info, "Icon", typeof(Icon), null);
			this.image = (Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
			this.imageAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "ImageAlignment", typeof(Alignment), Alignment.Near);
			this.imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
			PropertyValue p = info["Items"];
			
			// First create the objects.
			this.items = new ExplorerBarItemCollection(this);

			// Then the properties
			if (p != null)
				p.DeserializeObject(this.items);

			this.key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
			this.showGroupCaption = (bool)JanusLayoutReader.GetPropertyValue(info, "RightToLeft", typeof(bool), true);
			this.specialGroup = (bool)JanusLayoutReader.GetPropertyValue(info, "SpecialGroup", typeof(bool), false);
			// Tag is stored as text. A stored type name is used to convert the text back; if the
			// type cannot be loaded or the conversion throws, the raw string is kept.
			string t = (string)JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(string), null);
			if (t != null)
			{
				string type = (string)JanusLayoutReader.GetPropertyValue(info, "Tag-Type", typeof(string), null);
				if (type != null)
				{
					try
					{
						Type tagType = Type.GetType(type);
						this.tag = PropertyValue.ConvertValue(t, tagType);
					}
					catch
					{
						this.tag = t;
					}
				}
				else
				{
					this.tag = t;
				}
			}
			else
			{
				// A missing Tag entry clears any tag set before.
				this.tag = null;
			}
			this.tagString = (string)JanusLayoutReader.GetPropertyValue(info, "TagString", typeof(string), "");
			this.text = (string)JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), "");
			this.textAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "TextAlignment", typeof(Alignment), Alignment.Near);
			this.toolTipText = (string)JanusLayoutReader.GetPropertyValue(info, "ToolTipText", typeof(string), "");
			this.visible = (bool)JanusLayoutReader.GetPropertyValue(info, "Visible", typeof(bool), true);
		}

		private void DeserializeFormatStyle (JanusLayoutReader reader, string name, ExplorerBarFormatStyle style)
		{
			// The style is reset first, so properties missing from the layout go back to their
			// defaults instead of keeping earlier values.
			style.Reset ();
			reader.DeserializeObject (name, style);
		}

		/// <summary>
		/// Only values that differ from their defaults are written, and each default here matches
		/// the fallback used when reading. Changing a default on one side without the other would
		/// change how saved layouts are restored.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (showCloseButton)
				info.AddValue("LockExpansion", showCloseButton);
			if (backgroundImage != null)
				info.AddValue("BackgroundImage", backgroundImage);
			if (backgroundImageDrawMode != ImageDrawMode.Stretched)
				info.AddValue("BackgroundImageDrawMode", backgroundImageDrawMode);
			if (columnSpan != 1)
				info.AddValue("ColumnSpan", columnSpan);
			if (container)
				info.AddValue("Container", container);
			if (containerHeight != -1)
				info.AddValue("ContainerHeight", containerHeight);
			if (cursor != null)
				info.AddValue("Cursor", cursor);
			if (disabledImageIndex != -1)
				info.AddValue("DisabledImageIndex", disabledImageIndex);
			if (!enabled)
				info.AddValue("Enabled", enabled);
			if (!expandable)
				info.AddValue("Expandable", expandable);
			if (buttonAlignment != ButtonAlignment.Right)
				info.AddValue("ButtonAlignment", buttonAlignment);
			if (!expanded)
				info.AddValue("Expanded", expanded);
			if (focusImageIndex != -1)
				info.AddValue("FocusImageIndex", focusImageIndex);
			if (this.ShouldSerializeFormatStyle ())
				info.AddValue ("FormatStyle", this.formatStyle);
			if (headerHeight != -1)
				info.AddValue("HeaderHeight", headerHeight);
			if (icon != null)
				info.AddValue("Icon", icon);
			if (image != null)
				info.AddValue("Image", image);
			if (imageAlignment != Alignment.Near)
				info.AddValue("ImageAlignment", imageAlignment);
			if (imageIndex != -1)
				info.AddValue("ImageIndex", imageIndex);
			// An empty item collection is omitted, and reading then leaves a new, empty
			// collection.
			if (items.Count>0)
				info.AddValue("Items", items);
			if (this.ShouldSerializeItemsFormatStyle ())
				info.AddValue ("ItemsFormatStyle", this.itemsFormatStyle);
			if (key!="")
				info.AddValue("Key", key);
			if (!showGroupCaption)
				info.AddValue("RightToLeft", showGroupCaption);
			if (specialGroup)
				info.AddValue("SpecialGroup", specialGroup);

			// Any tag type other than string also stores its full type name, so reading can
			// convert the text back.
			if (tag != null)
			{
				if (tag.GetType() != typeof(string))
					info.AddValue("Tag-Type", tag.GetType().FullName);
				if (tag.GetType().IsEnum)
				{
					int e = (int)tag;
					info.AddValue("Tag", tag);
				}
				else
				{
					if (tag.GetType() != typeof(string))
						info.AddValue("Tag-Type", tag.GetType().FullName);
					info.AddValue("Tag", tag);
				}
			}

			if (tagString != "")
				info.AddValue("TagString", tagString);

			if (text != "")
				info.AddValue("Text", text);
			if (textAlignment != Alignment.Near)
				info.AddValue("TextAlignment", textAlignment);
			if (toolTipText != "")
				info.AddValue("ToolTipText", toolTipText);
			if (!visible)
				info.AddValue("Visible", visible);
		}

		#region Properties

		/// <summary>
		/// Gets or sets the number of columns in the <see cref="ExplorerBar"/> control that the group spans.
		/// </summary>
		[DefaultValue(1)]
		[Description("Indicates the number of columns in the ExplorerBar control that the group spans.")]
		public int ColumnSpan
		{
			get { return this.columnSpan;}
			set
			{
				if (this.columnSpan != value)
				{
					// The value is checked only when it differs from the current one, so setting
					// the current value is never rejected. Zero or a negative value throws.
					if (value < 1)
						throw new InvalidOperationException();
					this.columnSpan = value;
					this.RefreshLayout();
				}
			}
		}

		internal void RefreshLayout()
		{
			// A layout pass is requested only when the group is in a collection that is attached
			// to a bar. Until then the setters only store their values.
			if (collection!=null && collection.Owner!=null)
				collection.SetIndex();
		}

		internal void InvalidateDraw()
		{
			// Only the owning collection is checked here; unlike RefreshLayout, this does not need an
			// attached bar.
			if (collection!=null)
				collection.InvalidateDraw();
		}

		/// <summary>
		/// Gets or sets whether the group is a container for <see cref="ExplorerBarContainerControl"/>.
		/// </summary>
		[DefaultValue(false)]
		public bool Container
		{
			get { return this.container;}
			set
			{
				if (this.container != value)
				{
					this.container = value;
					// Switching container mode is passed to the owning collection. Without a
					// collection, only the flag changes.
					if (this.collection != null)
						collection.OnAddContainerGroup(this);
				}
			}
		}

		/// <summary>
		/// Get or sets the height of the header of the <see cref="ExplorerBarGroup"/> in pixels.
		/// </summary>
		[Description("The height of the header of the ExplorerBarGroup in pixels.")]
		[LocalizableAttribute(true)]
		[DefaultValue(-1)]
		public int HeaderHeight
		{
			get { return this.headerHeight;}
			set 
			{
				if (this.headerHeight != value)
				{
					this.headerHeight = value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the height of the <see cref="ExplorerBarContainerControl"/> in pixels.
		/// </summary>
		[DefaultValue(-1)]
		[LocalizableAttribute(true)]
		[Description("The height of the ExplorerBarContainerControl in pixels.")]
		public int ContainerHeight
		{
			get { return this.containerHeight;}
			set
			{
				if (this.containerHeight != value)
				{
					this.containerHeight = value;
					// The container height affects layout only for a container group, so no layout
					// pass is requested otherwise.
					if (this.container)
						this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the <see cref="ExplorerBarContainerControl"/> displayed by the group.
		/// </summary>
		[DefaultValue(null)]
		public ExplorerBarContainerControl ContainerControl
		{
			get {return this.containerControl;}
			set
			{
				if (value != this.containerControl)
				{
					// Clearing the control of a container group also turns off Container first, so
					// the group is never left as a container with nothing to show.
					if (this.container && value == null)
						this.Container = false;
					this.containerControl=value;
					// The control is linked to the bar and to this group only when the group
					// already has a collection; otherwise that link is not made here.
					if (this.collection!=null && this.containerControl!=null)
					{
						containerControl.owner = collection.Owner;
						containerControl.group = this;
					}
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets an object that contains data to associate with the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("An object that contains data to associate with the ExplorerBarGroup.")]
		[DefaultValue(null)]
		[Browsable(false)]
		public object Tag
		{
			get { return this.tag;}
			set { this.tag=value;}
		}

		/// <summary>
		/// Gets or sets the <see cref="Icon"/> that is displayed on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[LocalizableAttribute(true)]
		[Description("The icon that is displayed on the ExplorerBarGroup.")]
		[DefaultValue(null)]
		public Icon Icon
		{
			get {return this.icon;} 
			set
			{
				if (this.icon!=value)
				{
					this.icon=value;
					this.RefreshLayout();
				}
			}
		}

		internal Rectangle ImageBounds
		{
			get { return this.imageBounds; }
			set { this.imageBounds=value; }
		}

		internal Rectangle TextBounds
		{
			get { return this.textBounds; }
			set { this.textBounds=value; }
		}

		/// <summary>
		/// Gets or sets a string that contains data to associate with the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("A string that contains data to associate with the ExplorerBarGroup.")]
		[DefaultValue("")]
		public string TagString
		{
			get { return this.tagString;}
			set { this.tagString=value;}
		}

		/// <summary>
		/// Gets the zero-based index of the ExplorerBarGroup in the <see cref="ExplorerBarGroupCollection"/>
		/// </summary>
		[Browsable(false)]
		public int Index
		{
			// Kept by the owning collection; this group never writes it.
			get { return this.index; }
		}

		/// <summary>
		/// Gets or sets the key that uniquely identifies the <see cref="ExplorerBarGroup"/> in the <see cref="ExplorerBarGroupCollection"/>.
		/// </summary>
		[Description("A string that uniquely identifies this ExplorerBarGroup in a collection.")]
		[DefaultValue("")]
		public string Key
		{
			get { return this.key;}
			set {this.key=value;}
		}

		/// <summary>
		/// Gets or sets the alignment of the text in the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("The alignment of the text in the ExplorerBarGroup.")]
		[LocalizableAttribute(true)]
		[DefaultValue(Alignment.Near)]
		public Alignment TextAlignment
		{
			get { return this.textAlignment;}
			set
			{
				// Undefined enum values are rejected before the comparison, so an invalid value
				// throws even when nothing would change.
				if (! Enum.IsDefined(typeof(Alignment), value))
						throw new InvalidEnumArgumentException();
				if (this.textAlignment != value)
				{
					this.textAlignment=value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets the alignment of the image in the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[DefaultValue(Alignment.Near)]
		[Description("The alignment of the image in the ExplorerBarGroup.")]
		[LocalizableAttribute(true)]
		public Alignment ImageAlignment
		{
			get { return this.imageAlignment;}
			set
			{
				if (! Enum.IsDefined(typeof(Alignment), value))
						throw new InvalidEnumArgumentException();
				if (this.imageAlignment != value)
				{
					this.imageAlignment=value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="ExplorerBarGroup"/> is enabled.
		/// </summary>
		[LocalizableAttribute(true)]
		[Description("Indicates whether the ExplorerBarGroup is enabled.")]
		[DefaultValue(true)]
		public bool Enabled
		{
			get { return this.enabled;}
			set
			{
				if (this.enabled != value)
				{
					this.enabled=value;
					// The hosted control follows the group's Enabled and Visible values, but only
					// when these properties change.
					if (containerControl != null)
						containerControl.Enabled = value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="ExplorerBarGroup"/> is visble.
		/// </summary>
		[LocalizableAttribute(true)]
		[DefaultValue(true)]
		[Description("A value indicating whether the ExplorerBarGroup is visble.")]
		public bool Visible
		{
			get { return this.visible;}
			set
			{
				if (this.visible != value)
				{
					this.visible=value;
					if (containerControl != null)
						containerControl.Visible = value;
					this.RefreshLayout();
					
				}
			}
		}

		internal Color GetBackColor ()
		{
			// An empty back color means it was not set: the bar's back color is used, or
			// SystemColors.Control when the group is not yet in a bar.
			if (this.FormatStyle.BackColor == Color.Empty)
			{
				if (this.ExplorerBar != null)
					return this.ExplorerBar.BackColor;
				else
					return SystemColors.Control;
			}
			else
				return this.FormatStyle.BackColor;
		}

		/// <summary>
		/// Gets or sets a value representing the state of the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		internal ItemState State
		{
			get { return state; }
			set { state = value; }
		}

		internal Rectangle HeaderRectangle
		{
			get { return this.headerBounds; }
			set
			{
				if (this.headerBounds!=value)
				{
					// Setting the same bounds again does no work; new bounds lay the header out again.
					this.headerBounds=value;
					this.LayoutHeader();
				}
			}
		}

		/// <summary>
		/// Places the parts of the header inside its bounds: the close button and then the expand
		/// button (15 pixels square, the size of the bar's button images) on the
		/// EffectiveButtonAlignment side, the image (16 pixels square) and then the text from the
		/// other side.
		/// </summary>
		internal void LayoutHeader()
		{
			Rectangle r = this.headerBounds;
			const int button = 15;
			bool right = this.EffectiveButtonAlignment == ButtonAlignment.Right;
			int top = r.Top + (r.Height - button) / 2;
			int edge = right ? r.Right - 4 : r.Left + 4;
			this.closeButtonBounds = Rectangle.Empty;
			this.expandButtonBounds = Rectangle.Empty;
			if (r.IsEmpty)
			{
				this.imageBounds = Rectangle.Empty;
				this.textBounds = Rectangle.Empty;
				return;
			}
			if (this.showCloseButton)
			{
				this.closeButtonBounds = new Rectangle(right ? edge - button : edge, top, button, button);
				edge += right ? -(button + 2) : button + 2;
			}
			if (this.expandable)
			{
				this.expandButtonBounds = new Rectangle(right ? edge - button : edge, top, button, button);
				edge += right ? -(button + 2) : button + 2;
			}
			int textLeft = right ? r.Left + 6 : edge;
			int textRight = right ? edge : r.Right - 6;
			this.imageBounds = Rectangle.Empty;
			if (this.image != null || this.icon != null || this.imageIndex >= 0)
			{
				this.imageBounds = new Rectangle(textLeft, r.Top + (r.Height - 16) / 2, 16, 16);
				textLeft += 16 + 4;
			}
			this.textBounds = Rectangle.FromLTRB(textLeft, r.Top, Math.Max(textLeft, textRight), r.Bottom);
		}

		/// <summary>
		/// The bounds of the expand button in the header; empty when the group is not expandable.
		/// </summary>
		internal Rectangle ExpandButtonRect
		{
			get { return this.expandButtonBounds; }
		}

		/// <summary>
		/// The bounds of the close button in the header; empty when it is not shown. A click that
		/// starts and ends there closes the group.
		/// </summary>
		internal Rectangle InnerAreaBounds
		{
			get { return this.closeButtonBounds; }
		}

		/// <summary>
		/// Gets the bounds of the header of the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Browsable(false)]
		public Rectangle HeaderBounds
		{
			get {return this.headerBounds;}
		}

		internal ButtonAlignment EffectiveButtonAlignment
		{
			get
			{
				// In a right-to-left bar, Left and Right are swapped so the buttons stay on the
				// same logical side. Any other alignment value is returned as set.
				if (this.ExplorerBar != null)
					if (this.ExplorerBar.RightToLeft == RightToLeft.Yes)
						if (this.ButtonAlignment == ButtonAlignment.Right)
							return ButtonAlignment.Left;
						else if (this.ButtonAlignment == ButtonAlignment.Left)
							return ButtonAlignment.Right;
				return this.ButtonAlignment;
			}
		}

		/// <summary>
		/// Gets or sets the alignment of the expand and close buttons on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("Indicates the alignment of the expand and close buttons on the ExplorerBarGroup.")]
		[DefaultValue(ButtonAlignment.Right)]
		[LocalizableAttribute(true)]
		public ButtonAlignment ButtonAlignment
		{
			get{return this.buttonAlignment;}
			set
			{
				if (this.buttonAlignment != value)
				{
					this.buttonAlignment=value;
					// The header is laid out again before the redraw.
					LayoutHeader();
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets the <see cref="Cursor"/> that is displayed when the mouse pointer is over the group.
		/// </summary>
		[LocalizableAttribute(true)]
		[Description("The cursor that is displayed when the mouse pointer is over the group.")]
		[DefaultValue(null)]
		public Cursor Cursor
		{
			get{return this.cursor;}
			set{this.cursor=value;}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the expand button is displayed on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates whether the expand button is displayed on the group.")]
		public bool Expandable
		{
			get{return this.expandable;}
			set
			{
				if (this.expandable != value)
				{
					this.expandable=value;
					// Clearing the header bounds makes the next layout measure the header again,
					// because the header buttons have changed.
					this.headerBounds = Rectangle.Empty;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the image list index value to be applied instead of the default collapsed button.
		/// </summary>
		[Description("Represents the image list index value to be applied instead of the default collapsed button.")]
		[DefaultValue(-1)]
		public int CollapsedButtonImageIndex
		{
			get {return collapsedButtonImageIndex;}
			set
			{
				if (collapsedButtonImageIndex != value)
				{
					collapsedButtonImageIndex = value;
					InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets the image list index value to be applied instead of the default expandedd button.
		/// </summary>
		[DefaultValue(-1)]
		[Description("Represents the image list index value to be applied instead of the default expandedd button.")]
		public int ExpandButtonImageIndex
		{
			get {return expandButtonImageIndex;}
			set
			{
				if (expandButtonImageIndex != value)
				{
					expandButtonImageIndex = value;
					InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the close button is displayed on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[DefaultValue(false)]
		[Description("Indicates whether the close button is displayed on the group.")]
		public bool ShowCloseButton
		{
			get { return showCloseButton; }
			set
			{
				if (showCloseButton != value)
				{
					showCloseButton = value;
					// As with Expandable, the header is measured again because a button was added
					// or removed.
					headerBounds = Rectangle.Empty;
					this.RefreshLayout();
				}
			}
		}

		internal bool HeaderHot
		{
			get { return headerHot; }
			set
			{
				if (headerHot != value)
				{
					headerHot = value;
					// Only the header area is repainted when its hot or pressed state changes; a
					// group outside a bar just stores the flag.
					if (this.ExplorerBar != null)
						this.ExplorerBar.Invalidate(headerBounds);
				}
			}
		}

		internal bool HeaderPressed
		{
			get { return headerPressed; }
			set
			{
				if (headerPressed != value)
				{
					headerPressed = value;
					if (this.ExplorerBar != null)
						this.ExplorerBar.Invalidate (headerBounds);
				}
			}
		}

		internal ExplorerBarGroup Clone()
		{
			// MemberwiseClone copies every field, so the copy would share the item collection and
			// owner with this group. It gets its own empty item collection bound to the copy, with
			// no owning collection, while the hosted control reference stays shared.
			ExplorerBarGroup l = (ExplorerBarGroup)this.MemberwiseClone();
			l.items=new ExplorerBarItemCollection(l);
			l.collection = null;
			l.containerControl = this.containerControl;
			return l;
		}

		internal Rectangle ContainerBounds
		{
			get { return this.containerBounds; }
			set
			{
				this.containerBounds=value;
				if (this.containerControl != null)
				{
					Rectangle r = value;
					// When the bar reports true for this group, the hosted control is inset by one
					// pixel on the left, right and bottom. For example, bounds (0, 20, 200, 100)
					// become (1, 20, 198, 99).
					if (this.ExplorerBar != null && this.ExplorerBar.UseFlatBorder(this))
					{
						r.X += 1;
						r.Height -= 1;
						r.Width -= 2;
					}
					// An empty rectangle is still stored for the group, but the hosted control
					// keeps its previous bounds.
					if (!value.IsEmpty)
						containerControl.Bounds = r;
				}
			}
		}

		/// <summary>
		/// Gets a collection containing all the items in this group.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("A collection containing all the items in this group.")]
		public ExplorerBarItemCollection Items
		{
			get{return items;}
		}

		/// <summary>
		/// Gets or sets the image displayed on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("The image displayed on the ExplorerBarGroup.")]
		[DefaultValue(null)]
		[LocalizableAttribute(true)]
		[EditorAttribute(typeof(ImageEditor), typeof(UITypeEditor))]
		public Image Image
		{
			get{return this.image;}
			set
			{
				if (this.image != value)
				{
					this.image=value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the index value of the image displayed by the <see cref="ExplorerBarGroup"/> when the mouse moves over it.
		/// </summary>
		[DefaultValue(-1)]
		[TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
		[EditorAttribute(typeof(ImageIndexEditor), typeof(UITypeEditor))]
		[Description("The index value of the image displayed by the ExplorerBarGroup when the mouse moves over it.")]
		public int FocusImageIndex
		{
			get{return this.focusImageIndex;}
			set
			{
				if (this.focusImageIndex!=value)
				{
					this.focusImageIndex=value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the index value of the image displayed by the <see cref="ExplorerBarGroup"/> when it is disabled.
		/// </summary>
		[Description("The index value of the image displayed by the ExplorerBarGroup when it is disabled.")]
		[TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
		[EditorAttribute(typeof(ImageIndexEditor), typeof(UITypeEditor))]
		[DefaultValue(-1)]
		public int DisabledImageIndex
		{
			get{return this.disabledImageIndex;}
			set
			{
				if (this.disabledImageIndex!=value)
				{
					this.disabledImageIndex=value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets the index value of the image displayed by the <see cref="ExplorerBarGroup"/>.
		/// </summary>
			[EditorAttribute(typeof(ImageIndexEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
		[Description("The index value of the image displayed by the ExplorerBarGroup.")]
		[DefaultValue(-1)]
		public int ImageIndex
		{
			get{return this.imageIndex;}
			set
			{
				if (this.imageIndex!=value)
				{
					this.imageIndex=value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether a border is drawn around the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[DefaultValue(TriState.Empty)]
		[Description("Indicates whether a border is drawn around the group.")]
		public TriState ShowGroupBorder
		{
			get { return this.showGroupBorder;}
			set
			{
				if (this.showGroupBorder != value)
				{
					this.showGroupBorder=value;
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Gets the watermark image for the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Indicates how to draw a watermark image in the background.")]
		public ExplorerBarWatermarkImage WatermarkImage
		{
			get
			{
				// Created on first read, so a group that never uses a watermark stores no object
				// and ShouldSerializeWatermarkImage returns false for it.
				if (this.watermarkImage == null)
					this.watermarkImage = new ExplorerBarWatermarkImage(this);
				return this.watermarkImage;
			}
		}
		public bool ShouldSerializeWatermarkImage()
		{
			if (this.watermarkImage == null)
				return false;
			return this.watermarkImage.ShouldSerialize();
		}
		public void ResetWatermarkImage()
		{
			// Goes through the property getter, so resetting creates the watermark object if it
			// does not exist yet.
			this.WatermarkImage.Reset();
		}

		/// <summary>
		/// Gets or sets the text displayed on the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("The text displayed on the ExplorerBarGroup.")]
		[LocalizableAttribute(true)]
		[DefaultValue("")]
		public string Text
		{
			get { return this.text;}
			set
			{
				if (this.text != value)
				{
					this.text=value;
					this.InvalidateDraw();
				}
			}
		}

		

		/// <summary>
		/// Gets or sets the alternate text to be used for the group's ToolTip.
		/// </summary>
		[Description("The text that appears as a ToolTip for the ExplorerBarGroup.")]
		[DefaultValue("")]
		[LocalizableAttribute(true)]
		public string ToolTipText
		{
			get { return this.toolTipText;}
			set
			{
				if (this.toolTipText != value)
				{
					// Changing the ToolTip text requests no layout or repaint.
					this.toolTipText=value;
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="ExplorerBarGroup"/> should be displayed as a special group.
		/// </summary>
		[DefaultValue(false)]
		[Description("Indicates whether the group should be displayed as a special group.")]
		public bool SpecialGroup
		{
			get {return this.specialGroup;}
			set
			{
				if (this.specialGroup != value)
				{
					this.specialGroup=value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets or sets the background image displayed in the background of the <see cref="ExplorerBarGroup"/>.
		/// </summary>
		[Description("The background image displayed in the background of the group.")]
		[DefaultValue(null)]
		[EditorAttribute(typeof(ImageEditor), typeof(UITypeEditor))]
		public Image BackgroundImage
		{
			get{return this.backgroundImage;}
			set
			{
				if (this.backgroundImage != value)
				{
					this.backgroundImage=value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Indicates how the <see cref="BackgroundImage"/> is drawn in the <see cref="ExplorerBar"/> control.
		/// </summary>
		[DefaultValue(ImageDrawMode.Stretched)]
		[Description("Specifies how the background image is draw in the ExplorerBar.")]
		public ImageDrawMode BackgroundImageDrawMode
		{
			get { return this.backgroundImageDrawMode;}
			set
			{
				if (this.backgroundImageDrawMode != value)
				{
					this.backgroundImageDrawMode=value;
					this.InvalidateDraw();
				}
			}
		}

		/// <summary>
		/// Gets the <see cref="ExplorerBar"/> control that conatins this group.
		/// </summary>
		[Browsable(false)]
		public ExplorerBar ExplorerBar
		{
			// Null while the group is not in a collection, or when its collection has no bar.
			get { return this.collection==null?null:this.collection.Owner;}
		}

		/// <summary>
		/// Gets the <see cref="ExplorerBarFormatStyle"/> used to draw this <see cref="ExplorerBarGroup"/> in the <see cref="ExplorerBar"/> control.
		/// </summary>
		[Description("The ExplorerBarFormatStyle used to draw this ExplorerBarGroup in the ExplorerBar control.")]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ExplorerBarFormatStyle FormatStyle
		{
			get
			{
				// Created on first read; ShouldSerializeFormatStyle reports false until the style
				// exists and is not empty.
				if (this.formatStyle == null)
					this.formatStyle = new ExplorerBarFormatStyle(this);
				return this.formatStyle;
			}
		}
		public void ResetFormatStyle ()
		{
			// The style is detached from this group before the field is cleared, so a reference
			// kept elsewhere no longer points back here; the next read of FormatStyle then creates
			// a fresh, empty style.
			if (this.formatStyle != null)
				this.formatStyle.owner = null;
			this.formatStyle = null;
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="ExplorerBarGroup"/> is expanded.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates whether the ExplorerBarGroup is expanded.")]
		public bool Expanded
		{
			get { return this.expanded;}
			set
			{
				if (this.expanded != value)
				{
					// Once the group belongs to a collection, the collection makes the change and
					// this setter does not write the field itself. Without a collection, the value
					// is stored directly.
					if (this.collection!=null)
						collection.ToggleExpanded(this);
					else
						this.expanded = value;
				}
			}
		}

		/// <summary>
		/// Sets the expanded flag with no notification or layout; the owning collection uses it
		/// when it applies an expand or collapse.
		/// </summary>
		internal void SetExpanded(bool l)
		{
			this.expanded=l;
		}

		public bool ShouldSerializeFormatStyle()
		{
			// The designer and layout writer persist the style only when it holds at least one
			// non-default value.
			return this.formatStyle != null && !this.formatStyle.IsEmpty;
		}

		/// <summary>
		/// Gets or sets a value indicating whether the <see cref="ExplorerBarGroup"/> header is displayed.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates whether the header section is displayed in the ExplorerBar control.")]
		public bool ShowGroupCaption
		{
			get { return this.showGroupCaption; }
			set
			{
				if (this.showGroupCaption != value)
				{
					this.showGroupCaption = value;
					RefreshLayout();
				}

			}
		}

		/// <summary>
		/// Gets the <see cref="ExplorerBarFormatStyle"/> used to draw the <see cref="ExplorerBarItem"/> objects whitin this group.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("The ExplorerBarFormatStyle used to draw the ExplorerBarItem objects whitin this group.")]
		public ExplorerBarFormatStyle ItemsFormatStyle
		{
			get
			{
				if (this.itemsFormatStyle == null)
					this.itemsFormatStyle = new ExplorerBarFormatStyle(this);
				return this.itemsFormatStyle;
			}
		}
		public void ResetItemsFormatStyle()
		{
			// The style is detached from this group before the field is cleared, so a reference
			// kept elsewhere no longer points back here; the next read of ItemsFormatStyle then
			// creates a fresh, empty style.
			if (this.itemsFormatStyle != null)
				this.itemsFormatStyle.owner = null;
			this.itemsFormatStyle = null;
		}
		public bool ShouldSerializeItemsFormatStyle()
		{
			return this.itemsFormatStyle != null && !this.itemsFormatStyle.IsEmpty;
		}
		#endregion
	}
}
