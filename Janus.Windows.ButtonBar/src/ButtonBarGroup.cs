using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.ButtonBar.Design;
using Janus.Windows.Common.Layouts;
namespace Janus.Windows.ButtonBar
{
	#region ButtonBarGroup
	/// <summary>
	/// Represents a group of buttons in a ButtonBar control.
	/// </summary>
	[DefaultProperty("Text")]
	[TypeConverter(typeof(ButtonBarGroupConverter))]
	public class ButtonBarGroup : IButtonBarOwner, IJanusXmlLayoutsSupport
	{
		#region Colecciones y campos
		internal ButtonBarGroupCollection groupCollection;
		internal int index;
		Cursor cursor = null;
		object tag = null;
		string tagString = global::b.a("");
		string key = String.Empty;
		ButtonBarView view = ButtonBarView.LargeIcons;
		Alignment textAlignment;
		Alignment imageAlignment = Alignment.Near;
		bool enabled = true;
		bool visible = true;
		internal ItemState state = ItemState.Normal;
		Rectangle bounds;
		ButtonBarItemCollection items = null;
		Icon icon = null;
		Image image = null;
		int focusImageIndex = -1;
		int disabledImageIndex = -1;
		int imageIndex = -1;
		string text = global::b.a("");
		string toolTipText = global::b.a("");
		bool selected;
		Image backgroundImage = null;
		ImageDrawMode backgroundImageDrawMode = ImageDrawMode.Stretched;
		internal bool container = false;
		ButtonBarContainerControl containerControl = null;
		ButtonBarFormatStyle formatStyle;
		ButtonBarFormatStyle itemsFormatStyle;
		ButtonBarFormatStyle backgroundFormatStyle;
		#endregion

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// The key identifies this group inside a layout. Groups with the same key cannot be told
		/// apart there.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return this.key; }
		}

		/// <summary>
		/// The group is written as a single object, not as a collection of entries.
		/// </summary>
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			this.backgroundImage = (Image)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), typeof(Image), null);
			this.backgroundImageDrawMode = (ImageDrawMode)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), typeof(ImageDrawMode), ImageDrawMode.None);
			// Container is set through its property, so the owning collection is told when the
			// value actually changes. Most other values here are written straight to their fields
			// and raise no refresh or change notification.
			this.Container = (bool)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒬᓘᓗᓝᓊᓒᓗᓎᓛ"), typeof(bool), false);
			this.Cursor = (Cursor)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒬᓞᓛᓜᓘᓛ"), typeof(Cursor), null);
			this.disabledImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒭᓒᓜᓊᓋᓕᓎᓍᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
			this.enabled = (bool)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒮᓗᓊᓋᓕᓎᓍ"), typeof(bool), true);
			this.focusImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒯᓘᓌᓞᓜᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
			this.Deserialize(info, global::b.a("ᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.FormatStyle);
			this.Deserialize(info, global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.ItemsFormatStyle);
			this.Deserialize(info, global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.BackgroundFormatStyle);
			this.icon = (Icon)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓌᓘᓗ"), typeof(Icon), null);
			this.image = (Image)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎ"), typeof(Image), null);
			this.imageAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒪᓕᓒᓐᓗᓖᓎᓗᓝ"), typeof(Alignment), Alignment.Near);
			this.imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), typeof(int), -1);
			PropertyValue item = info[global::b.a("ᒲᓝᓎᓖᓜ")];
			// The item collection is always replaced here, even when the layout holds no items
			// entry, so a restored group never keeps buttons it had before the load. Serialize
			// writes no items entry for an empty collection, so a missing entry means an empty
			// group.
			this.items = new ButtonBarItemCollection(this);
			if (item != null)
				item.DeserializeObject(this.items);
			this.key = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒴᓎᓢ"), typeof(string), global::b.a(""));
			this.selected = (bool)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍ"), typeof(bool), false);
			// A tag is restored as a typed value only when a type name was stored beside it.
			// Without a type name the stored text becomes the tag as a plain string, and with no
			// tag entry at all the tag is cleared.
			string tagValue = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓊᓐ"), typeof(string), null);
			if (tagValue != null)
			{
				string tagTypeName = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓊᓐᒽᓢᓙᓎᒷᓊᓖᓎ"), typeof(string), null);
				if (tagTypeName != null)
				{
					try
					{
						// If resolving the type name or converting the text throws, the catch
						// below keeps the stored text as the tag, so a layout whose tag type
						// cannot be loaded still loads.
						Type tagType = Type.GetType(tagTypeName);

						this.tag = PropertyValue.ConvertValue(tagValue, tagType);
					}
					catch
					{
						this.tag = tagValue;
					}
				}
				else
					this.tag = tagValue;
			}
			else
				this.tag = null;
			this.tagString = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓊᓐᒼᓝᓛᓒᓗᓐ"), typeof(string), global::b.a(""));
			this.text = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓎᓡᓝ"), typeof(string), global::b.a(""));
			this.textAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓎᓡᓝᒪᓕᓒᓐᓗᓖᓎᓗᓝ"), typeof(Alignment), Alignment.Near);
			this.toolTipText = (string)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒽᓎᓡᓝ"), typeof(string), global::b.a(""));
			this.view = (ButtonBarView)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒿᓒᓎᓠ"), typeof(ButtonBarView), ButtonBarView.LargeIcons);
			this.visible = (bool)JanusLayoutReader.GetPropertyValue(info, global::b.a("ᒿᓒᓜᓒᓋᓕᓎ"), typeof(bool), true);
		}
		void Deserialize(JanusLayoutReader info, string propertyName, ButtonBarFormatStyle style)
		{
			// The style is reset before it is read so that any value absent from the layout
			// returns to its default instead of keeping the current one. Serialize writes a style
			// only when ShouldSerialize reports a change, so a missing entry stands for an
			// all-default style.
			style.Reset();
			info.DeserializeObject(propertyName, style);
		}
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Most values are written only when they differ from a default, and Deserialize
			// supplies a default for each entry it does not find. The default used on each side
			// has to stay in step, or a value equal to one side's default is lost on a round trip.
			if (this.BackgroundImage != null)
				info.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎ"), this.BackgroundImage);
			if (this.BackGroundImageDrawMode != ImageDrawMode.None)
				info.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒲᓖᓊᓐᓎᒭᓛᓊᓠᒶᓘᓍᓎ"), this.BackGroundImageDrawMode);
			if (this.Container)
				info.AddValue(global::b.a("ᒬᓘᓗᓝᓊᓒᓗᓎᓛ"), this.Container);
			if (this.Cursor != null)
				info.AddValue(global::b.a("ᒬᓞᓛᓜᓘᓛ"), this.Cursor);
			if (this.DisabledImageIndex != -1)
				info.AddValue(global::b.a("ᒭᓒᓜᓊᓋᓕᓎᓍᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.DisabledImageIndex);
			if (!this.Enabled)
				info.AddValue(global::b.a("ᒮᓗᓊᓋᓕᓎᓍ"), this.Enabled);
			if (this.FocusImageIndex != -1)
				info.AddValue(global::b.a("ᒯᓘᓌᓞᓜᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.FocusImageIndex);
			if (this.ShouldSerializeFormatStyle())
				info.AddValue(global::b.a("ᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.FormatStyle);
			if (this.Icon != null)
				info.AddValue(global::b.a("ᒲᓌᓘᓗ"), this.Icon);
			if (this.Image != null)
				info.AddValue(global::b.a("ᒲᓖᓊᓐᓎ"), this.Image);
			if (this.ImageAlignment != Alignment.Near)
				info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒪᓕᓒᓐᓗᓖᓎᓗᓝ"), this.ImageAlignment);
			if (this.ImageIndex != -1)
				info.AddValue(global::b.a("ᒲᓖᓊᓐᓎᒲᓗᓍᓎᓡ"), this.ImageIndex);
			if (this.items.Count > 0)
				info.AddValue(global::b.a("ᒲᓝᓎᓖᓜ"), this.items);
			if (this.ShouldSerializeItemsFormatStyle())
				info.AddValue(global::b.a("ᒲᓝᓎᓖᓜᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.ItemsFormatStyle);
			if (this.ShouldSerializeBackgroundFormatStyle())
				info.AddValue(global::b.a("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒯᓘᓛᓖᓊᓝᒼᓝᓢᓕᓎ"), this.BackgroundFormatStyle);
			if (this.Key != global::b.a(""))
				info.AddValue(global::b.a("ᒴᓎᓢ"), this.Key);
			if (this.selected)
				info.AddValue(global::b.a("ᒼᓎᓕᓎᓌᓝᓎᓍ"), this.selected);
			// A type name is stored only for tags that are not strings, which is what lets
			// Deserialize read an entry without a type name back as a string.
			if (this.tag != null)
			{
				if (this.tag.GetType().IsEnum)
				{
					info.AddValue(global::b.a("ᒽᓊᓐᒽᓢᓙᓎᒷᓊᓖᓎ"), this.tag.GetType().FullName);
					int value = (int)this.tag;
					info.AddValue(global::b.a("ᒽᓊᓐ"), this.tag);
				}
				else
				{
					if (this.tag.GetType() != typeof(string))
						info.AddValue(global::b.a("ᒽᓊᓐᒽᓢᓙᓎᒷᓊᓖᓎ"), this.tag.GetType().FullName);
					info.AddValue(global::b.a("ᒽᓊᓐ"), this.tag);
				}
			}
			if (this.TagString != global::b.a(""))
				info.AddValue(global::b.a("ᒽᓊᓐᒼᓝᓛᓒᓗᓐ"), this.TagString);
			if (this.Text != global::b.a(""))
				info.AddValue(global::b.a("ᒽᓎᓡᓝ"), this.Text);
			if (this.TextAlignment != Alignment.Near)
				info.AddValue(global::b.a("ᒽᓎᓡᓝᒪᓕᓒᓐᓗᓖᓎᓗᓝ"), this.TextAlignment);
			if (this.ToolTipText != global::b.a(""))
				info.AddValue(global::b.a("ᒽᓘᓘᓕᒽᓒᓙᒽᓎᓡᓝ"), this.ToolTipText);
			if (this.View != ButtonBarView.LargeIcons)
				info.AddValue(global::b.a("ᒿᓒᓎᓠ"), this.View);
			if (!this.Visible)
				info.AddValue(global::b.a("ᒿᓒᓜᓒᓋᓕᓎ"), this.Visible);
		}
		#endregion

		#region Constructores

		/// <summary>
		/// Initializes a new instance of the <see cref="ButtonBarGroup"/> class.
		/// </summary>
		public ButtonBarGroup()
		{
			this.text = global::b.a("");
			this.items = new ButtonBarItemCollection(this);
			// Both constructors centre the text, overriding the field's uninitialised value, and
			// each group gets its own empty item collection.
			this.textAlignment = Alignment.Center;
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="ButtonBarGroup"/> class.
		/// </summary>
		public ButtonBarGroup(string text)
		{
			// A null text is stored as given.
			this.text = text;
			this.items = new ButtonBarItemCollection(this);
			this.textAlignment = Alignment.Center;
		}
		#endregion

		#region Metodos

		internal void RefreshIfSelected()
		{
			// A redraw is requested only when this group is the bar's selected group. Changes to
			// other groups raise no redraw here.
			if (this.groupCollection != null && this.groupCollection.GetButtonBar() != null)
			{
				if (this == this.groupCollection.GetButtonBar().SelectedGroup)
					groupCollection.NotifyAppearanceChanged();
			}
		}
		internal void NotifyStyleChanged()
		{
			if (this.groupCollection != null)
				this.groupCollection.NotifyStyleChanged();
		}
		internal void NotifyChanged()
		{
			if (this.groupCollection != null)
				this.groupCollection.NotifyGroupChanged();
		}
		internal ButtonBarGroup CloneGroup()
		{
			// MemberwiseClone copies references, so the clone shares the tag, icon, images, cursor
			// and the three format style objects with this group. A change to a shared style
			// therefore shows on both groups.
			ButtonBarGroup buttonBarGroup = (ButtonBarGroup)this.MemberwiseClone();
			// The clone gets its own empty item collection, so it starts with no buttons and never
			// holds items that belong to this group.
			buttonBarGroup.items = new ButtonBarItemCollection(buttonBarGroup);
			// The clone is detached from any collection. Until it is added to one, its refresh and
			// notify calls do nothing and ButtonBar returns null.
			buttonBarGroup.groupCollection = null;
			buttonBarGroup.containerControl = this.containerControl;
			return buttonBarGroup;
		}
		#endregion

		#region Propiedades y eventos
		/// <summary>
		/// Gets or sets the cursor when the mouse is over the group.
		/// </summary>
		[Description("The cursor that is displayed when the mouse pointer is over the group.")]
		[Localizable(true)]		
        [DefaultValue(null)]
		public Cursor Cursor
		{
			get { return this.cursor; }
			set { this.cursor = value; }
		}
		/// <summary>
		/// Gets or sets an object that contains data to associate with the <see cref="ButtonBarGroup"/>
		/// </summary>
		[DefaultValue(null)]
		[Browsable(false)]
		[Description("An object that contains data to associate with the ButtonBarGroup.")]
		public object Tag
		{
			get { return this.tag; }
			set { this.tag = value; }
		}
		/// <summary>
		/// Gets or sets a string that contains data to associate with the <see cref="ButtonBarGroup"/>.
		/// </summary>
		[DefaultValue("")]
		[Description("A string that contains data to associate with the ButtonBarGroup.")]
		public string TagString
		{
			get { return this.tagString; }
			set { this.tagString = value; }
		}
		/// <summary>
		/// Gets the position of the ButtonBarGroup in the ButtonBarGroupCollection.
		/// </summary>
		[Description("The position of the ButtonBarGroup in the ButtonBarGroupCollection.")]
		[Browsable(false)]
		public int Index
		{
			get { return this.index; }
		}
		/// <summary>
		/// Gets or sets the key for the ButtonBarGroup.
		/// </summary>
		[DefaultValue("")]
		[Description("A string that uniquely identifies this ButtonBarGroup in a collection.")]
		public string Key
		{
			get { return this.key; }
			set { this.key = value; }
		}
		/// <summary>
		/// Gets or sets how the items whitin this group are displayed.
		/// </summary>
		[DefaultValue(ButtonBarView.LargeIcons)]
		[Description("Specifies how ButtonBarItem objects whitin this group are displayed in the ButtonBar control.")]
		public ButtonBarView View
		{
			get { return this.view; }
			set
			{
				// Values outside the enum, such as an integer cast to ButtonBarView, are rejected
				// before they are stored.
				if (!Enum.IsDefined(typeof(ButtonBarView), value))
					throw new InvalidEnumArgumentException();
				// Assigning the current value is ignored, so repeated sets cause no extra redraw.
				if (this.view != value)
				{
					this.view = value;
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the <see cref="Alignment"/> of the text in the <see cref="ButtonBarGroup"/>.
		/// </summary>
		[Description("The alignment of the text in the ButtonBarGroup.")]
		[Localizable(true)]		
        [DefaultValue(Alignment.Center)]
		public Alignment TextAlignment
		{
			get { return this.textAlignment; }
			set
			{
				// Values outside the enum are rejected before they are stored.
				if (!Enum.IsDefined(typeof(Alignment), value))
					throw new InvalidEnumArgumentException();
				if (this.textAlignment != value)
				{
					this.textAlignment = value;
					NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets the <see cref="Alignment"/> of the image in the <see cref="ButtonBarGroup"/>.
		/// </summary>
		[DefaultValue(Alignment.Near)]
		[Description("The alignment of the image in the ButtonBarGroup.")]
		[Localizable(true)]		
        public Alignment ImageAlignment
		{
			get { return this.imageAlignment; }
			set
			{
				// Values outside the enum are rejected before they are stored.
				if (!Enum.IsDefined(typeof(Alignment), value))
					throw new InvalidEnumArgumentException();
				if (this.imageAlignment != value)
				{
					this.imageAlignment = value;
					NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets whether the ButtonBarGroup is enabled.
		/// </summary>
		[DefaultValue(true)]
		[Description("Indicates whether the ButtonBarGroup is enabled.")]
		[Localizable(true)]		
        public bool Enabled
		{
			get { return this.enabled; }
			set
			{
				if (this.enabled != value)
				{
					this.enabled = value;
					NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets whether the ButtonBarGroup is visble.
		/// </summary>
		[Description("Indicates whether the ButtonBarGroup is visble.")]
		[Localizable(true)]
		[DefaultValue(true)]
		public bool Visible
		{
			get { return this.visible; }
			set
			{
				if (this.visible != value)
				{
					this.visible = value;
					// Visibility changes are passed to the owning bar. A group with no collection
					// only stores the new value.
					if (this.groupCollection != null)
						this.groupCollection.GetButtonBar().SetGroupVisible(this, value);
				}
			}
		}
		internal Color GetBackColor()
		{
			// The back colour falls back in order: the group's own format style, then the bar's
			// colour, then the system control colour when the group has no bar. Color.Empty marks
			// an unset style colour.
			if (this.FormatStyle.BackColor != Color.Empty)
				return this.FormatStyle.BackColor;
			if (this.ButtonBar != null)
				return this.ButtonBar.BackColor;
			return SystemColors.Control;
		}
		/// <summary>
		/// Gets the <see cref="Rectangle"/> that represent the button bounds.
		/// </summary>
		[Browsable(false)]
		public Rectangle Bounds
		{
			get { return this.bounds; }
		}
		/// <summary>
		/// Gets the height of the header.
		/// </summary>
		[Browsable(false)]
		public int HeaderHeight
		{
			// The header height is the height of the stored bounds, because the bounds hold only
			// the header rectangle.
			get { return this.bounds.Height; }
		}
		/// <summary>
		/// Gets the <see cref="Rectangle"/> that represent the header bounds.
		/// </summary>
		internal Rectangle GetHeaderBounds()
		{
			return this.bounds;
		}

		/// <summary>
		/// Sets the <see cref="Rectangle"/> that represent the header bounds.
		/// </summary>
		internal void SetHeaderBounds(Rectangle value)
		{
			this.bounds = value;
		}
		/// <summary>
		/// Gets the collection of <see cref="ButtonBarItem"/> that belong to this <see cref="ButtonBarGroup"/>.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("A collection containing all the items in this group.")]
		[Browsable(false)]
		public ButtonBarItemCollection Items
		{
			get { return this.items; }
		}
		/// <summary>
		/// Gets or sets the icon that is displayed on the <see cref="ButtonBarGroup"/>.
		/// </summary>
		[DefaultValue(null)]
		[Description("Gets or sets the icon that is displayed on the ButtonBarGroup.")]
		[Localizable(true)]
		public Icon Icon
		{
			get { return this.icon; }
			set
			{
				if (this.icon != value)
				{
					this.icon = value;
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the image that is displayed on a button control.
		/// </summary>
		[Editor(typeof(Janus.Windows.ButtonBar.Design.ImageEditor), typeof(UITypeEditor))]
		[DefaultValue(null)]
		[Description("The image that is displayed on the ButtonBarGroup.")]
		[Localizable(true)]		
        public Image Image
		{
			get { return this.image; }
			set
			{
				if (this.image != value)
				{
					this.image = value;
					RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the image list index value of the image displayed by the ButtonBarGroup when the mouse moves over it.
		/// </summary>
		[DefaultValue(-1)]
		[Description("The image list index value of the image displayed by the ButtonBarGroup when the mouse moves over it.")]
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		[Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
		public int FocusImageIndex
		{
			get { return this.focusImageIndex; }
			set
			{
				if (this.focusImageIndex != value)
				{
					this.focusImageIndex = value;
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the image list index value of the image displayed by the ButtonBarGroup when it is disabled.
		/// </summary>
		[DefaultValue(-1)]
		[Description("The image list index value of the image displayed by the ButtonBarGroup when it is disabled.")]
		[Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		public int DisabledImageIndex
		{
			get { return this.disabledImageIndex; }
			set
			{
				if (this.disabledImageIndex != value)
				{
					this.disabledImageIndex = value;
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the image list index value of the image displayed by the ButtonBarGroup.
		/// </summary>
		[DefaultValue(-1)]
		[Description("The image list index value of the image displayed by the ButtonBarGroup.")]
		[Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		public int ImageIndex
		{
			get { return this.imageIndex; }
			set
			{
				if (this.imageIndex != value)
				{
					this.imageIndex = value;
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets or sets the text displayed on the ButtonBarGroup.
		/// </summary>
		[DefaultValue("")]
		[Description("The text displayed on the ButtonBarGroup.")]
		[Localizable(true)]		
        public string Text
		{
			get { return this.text; }
			set
			{
				if (this.text != value)
				{
					this.text = value;
					this.NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets the text that appears as a ToolTip for the ButtonBarGroup.
		/// </summary>
		[DefaultValue("")]
		[Description("The text that appears as a ToolTip for the ButtonBarGroup.")]
		[Localizable(true)]	
        public string ToolTipText
		{
			get { return this.toolTipText; }
			set
			{
				// Changing the tooltip stores the text only and raises no notification or redraw.
				if (this.toolTipText != value)
				{
					this.toolTipText = value;
				}
			}
		}
		/// <summary>
		/// Gets or sets whether this <see cref="ButtonBarGroup"/> is selected.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Description("Indicates whether this ButtonBarGroup is selected.")]
		public bool Selected
		{
			get { return this.selected; }
			set
			{
				if (value != this.selected)
				{
					// Selection can only be turned on, and only for a group that belongs to a
					// collection. Setting false, or setting true on a detached group, throws.
					// Selecting goes through the bar's SelectedGroup; the flag itself is changed
					// here only through SetSelected.
					if (!value || this.groupCollection == null)
						throw new InvalidOperationException();
					this.groupCollection.GetButtonBar().SelectedGroup = this;
				}
			}
		}
		/// <summary>
		/// Sets whether this <see cref="ButtonBarGroup"/> is selected.
		/// </summary>
		internal void SetSelected(bool value)
		{
			// The flag is stored without any refresh or notification, so the caller is responsible
			// for redrawing.
			this.selected = value;
		}
		/// <summary>
		/// The background image displayed by the ButtonBar when this ButtonBarGroup is selected.
		/// </summary>
		[Editor(typeof(Janus.Windows.ButtonBar.Design.ImageEditor), typeof(UITypeEditor))]
		[Description("The background image displayed by the ButtonBar when this ButtonBarGroup is selected.")]
		[DefaultValue(null)]
		public Image BackgroundImage
		{
			get { return this.backgroundImage; }
			set
			{
				if (this.backgroundImage != value)
				{
					this.backgroundImage = value;
					this.NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets how the background image is draw on the ButtonBar.
		/// </summary>
		[DefaultValue(ImageDrawMode.Stretched)]
		[Description("Specifies how the background image is draw on the ButtonBar.")]
		public ImageDrawMode BackGroundImageDrawMode
		{
			get { return this.backgroundImageDrawMode; }
			set
			{
				if (this.backgroundImageDrawMode != value)
				{
					this.backgroundImageDrawMode = value;
					this.NotifyChanged();
				}
			}
		}
		/// <summary>
		/// Gets or sets whether the group should act as a container for other controls.
		/// </summary>
		[DefaultValue(false)]
		[Description("Indicates whether the group should act as a container for other controls.")]
		public bool Container
		{
			get { return this.container; }
			set
			{
				if (this.container != value)
				{
					this.container = value;
					// The collection is told about the change so it can react to the group
					// becoming or ceasing to be a container. A detached group only stores the
					// flag.
					if (this.groupCollection != null)
						this.groupCollection.NotifyContainerChanged(this);
				}
			}
		}
		/// <summary>
		/// Gets or sets the ButtonBarContainerControl associated to a ButtonBarGroup acting as container for other controls.
		/// </summary>
		[DefaultValue(null)]
		[Description("The ButtonBarContainerControl associated to a ButtonBarGroup acting as container for other controls.")]
		public ButtonBarContainerControl ContainerControl
		{
			get { return this.containerControl; }
			set
			{
				if (value != this.containerControl)
				{
					// Clearing the control while the group acts as a container first turns
					// Container off through its property, so the collection is told before the
					// control reference is dropped.
					if (this.container && value == null)
						this.Container = false;
					this.containerControl = value;
					// The control is linked to the bar and to this group only when the group
					// already belongs to a collection. A control assigned to a detached group is
					// stored but not linked here.
					if (this.groupCollection != null && this.containerControl != null)
					{
						this.containerControl.bar = this.groupCollection.GetButtonBar();
						this.containerControl.currentGroup = this;
					}
					this.RefreshIfSelected();
				}
			}
		}
		/// <summary>
		/// Gets the ButtonBar object that contains this ButtonBarGroup.
		/// </summary>
		[Browsable(false)]
		public ButtonBar ButtonBar
		{
			get
			{
				if (this.groupCollection != null)
					return this.groupCollection.GetButtonBar();
				return null;
			}
		}

		/// <summary>
		/// Gets the <see cref="ButtonBarFormatStyle"/> object used to draw this group.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[Description("Gets the ButtonBarFormatStyle used to draw this ButtonBarGroup in the ButtonBar control.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ButtonBarFormatStyle FormatStyle
		{
			get
			{
				// The style is created on first read. While the field is still null,
				// ShouldSerializeFormatStyle returns false, so a style that was never touched is
				// never written.
				if (this.formatStyle == null)
					this.formatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
				return this.formatStyle;
			}
		}
		/// <summary>
		/// Gets a value indicating whether the FormatStyle property value has changed and needs to be serialized to the ButtonBarGroup collection.
		/// </summary>
		public bool ShouldSerializeFormatStyle()
		{
			if (this.formatStyle == null)
				return false;
			return this.formatStyle.ShouldSerialize();
		}
		/// <summary>
		/// Resets the FormatStyle property back to its default value.
		/// </summary>
		public void ResetFormatStyle()
		{
			// Resetting a style that was never created only creates it. A style that already holds
			// its defaults is left alone, so no redraw is raised for a no-op reset.
			if (this.formatStyle == null)
				this.formatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
			else if (this.formatStyle.ShouldSerialize())
			{
				this.formatStyle.Reset();
				this.RefreshIfSelected();
			}
		}
		/// <summary>
		/// Gets the <see cref="ButtonBarFormatStyle"/> object used to draw the items in this ButtonBarGroup control.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("The ButtonBarFormatStyle used to draw the ButtonBarItem objects whitin this group.")]
		public ButtonBarFormatStyle ItemsFormatStyle
		{
			get
			{
				// Created on first read, like FormatStyle, and owned by this group.
				if (this.itemsFormatStyle == null)
					this.itemsFormatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
				return this.itemsFormatStyle;
			}
		}
		/// <summary>
		/// Gets the <see cref="ButtonBarFormatStyle"/> object used to draw the background of this group.
		/// </summary>
		[TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Gets the ButtonBarFormatStyle used to draw the background of this ButtonBarGroup in the ButtonBar control.")]
		public ButtonBarFormatStyle BackgroundFormatStyle
		{
			get
			{
				// Created on first read, like FormatStyle, and owned by this group.
				if (this.backgroundFormatStyle == null)
					this.backgroundFormatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
				return this.backgroundFormatStyle;
			}
		}
		/// <summary>
		/// Gets a value indicating whether the BackgroundFormatStyle property value has changed and needs to be serialized to the ButtonBarGroup collection.
		/// </summary>
		public bool ShouldSerializeBackgroundFormatStyle()
		{
			if (this.backgroundFormatStyle == null)
				return false;
			return this.backgroundFormatStyle.ShouldSerialize();
		}
		/// <summary>
		/// Resets the BackgroundFormatStyle property back to its default value.
		/// </summary>
		public void ResetBackgroundFormatStyle()
		{
			if (this.backgroundFormatStyle == null)
				this.backgroundFormatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
			else if (this.backgroundFormatStyle.ShouldSerialize())
			{
				// A background style reset notifies the collection, while a FormatStyle reset only
				// redraws when the group is selected.
				this.backgroundFormatStyle.Reset();
				this.NotifyStyleChanged();
			}
		}
		/// <summary>
		/// Gets a value indicating whether the ItemsFormatStyle property value has changed and needs to be serialized to the ButtonBarGroup collection.
		/// </summary>
		public bool ShouldSerializeItemsFormatStyle()
		{
			if (this.itemsFormatStyle == null)
				return false;
			return this.itemsFormatStyle.ShouldSerialize();
		}
		/// <summary>
		/// Resets the ItemsFormatStyle property back to its default value.
		/// </summary>
		public void ResetItemsFormatStyle()
		{
			if (this.itemsFormatStyle == null)
				this.itemsFormatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
			else if (this.itemsFormatStyle.ShouldSerialize())
			{
				this.itemsFormatStyle.Reset();
				this.NotifyStyleChanged();
			}
		}
		#endregion
	}
	#endregion

	#region ButtonBarGroupConverter
	/// <summary>
	/// Converts <see cref="ButtonBarGroup"/> objects to an instance descriptor for the designer.
	/// </summary>
	public class ButtonBarGroupConverter : TypeConverter
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ButtonBarGroupConverter"/> class.
		/// </summary>
		public ButtonBarGroupConverter()
		{
		}
		/// <summary>
		/// Determines whether the converter for this button can convert the object to the specified type,
		/// using the specified context.
		/// </summary>
		/// <param name="context">
		/// An <see cref="ITypeDescriptorContext"/> with information about the context in which the method is called.
		/// </param>
		/// <param name="destinationType">
		/// A <see cref="Type"/> representing the type that the value should be converted to.
		/// </param>
		public override bool CanConvertTo(
			ITypeDescriptorContext context,
			Type destinationType)
		{
			// Supporting InstanceDescriptor lets the form designer generate code that recreates
			// the group.
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}
		/// <summary>
		/// Converts the specified value from the <see cref="ButtonBarGroup"/> object to the
		/// specified destination type, using the specified context.
		/// </summary>
		/// <param name="context">
		/// An <see cref="ITypeDescriptorContext"/> with information about the context in which the method is called.
		/// </param>
		/// <param name="culture">A valid <see cref="System.Globalization.CultureInfo"/>.</param>
		/// <param name="value">The <see cref="ButtonBarGroup"/> object to convert.</param>
		/// <param name="destinationType">
		/// A <see cref="Type"/> representing the type that the value should be converted to.
		/// </param>
		/// <returns>
		/// An instance descriptor that creates the group with its parameterless constructor,
		/// or the result of the base conversion for any other <paramref name="destinationType"/>.
		/// </returns>
		public override object ConvertTo(ITypeDescriptorContext context,
			System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{
				// The empty type array selects the parameterless constructor.
				ConstructorInfo constructor = typeof(ButtonBarGroup).GetConstructor(new
					Type[]
					{
					});
				// The descriptor passes no arguments and is marked incomplete, so the designer
				// writes the group's properties as separate statements after constructing it.
				System.ComponentModel.Design.Serialization.InstanceDescriptor id = new System.ComponentModel.Design.Serialization.InstanceDescriptor(constructor, new ArrayList(), false);
				return id;
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
	#endregion
}
