/*
 * Represents one entry inside an explorer bar group. It holds the item's text, images, alignment,
 * state, optional tag data and an optional hosted container control, plus the layout rectangles
 * that the owning control computes for it. Property setters send change notices through the owning
 * item collection, choosing between an items-changed notice and a group notice, and send nothing
 * while the item is detached. The item writes itself to Janus XML layouts and reads itself back,
 * emitting only non-default values and restoring defaults for absent keys. A companion type
 * converter lets the Windows Forms designer recreate items through the parameterless constructor
 * and then set properties one by one.
 */
namespace Janus.Windows.ExplorerBar
{
    #region Using directives
    using System;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.ComponentModel.Design.Serialization;
    using System.Globalization;
    using System.Reflection;
    using System.Windows.Forms;
    using System.Drawing;
    using Janus.Windows.Common.Layouts;
    #endregion

    /// <summary>
    /// Defines a single item displayed in the ExplorerBar control.
    /// </summary>
    [TypeConverter(typeof(ExplorerBarItemConverter))]
    [DefaultProperty("Text")]
    public class ExplorerBarItem : JanusUIElement, IJanusXmlLayoutsSupport, IExplorerBarOwner
    {
        #region Private Members
        /// <summary>
        /// The collection holding this item, or null when detached. Group, ExplorerBar and both
        /// change-notice helpers all go through it, so while it is null, setters change fields
        /// without notifying anyone and the lookups return null.
        /// </summary>
        internal ExplorerBarItemCollection owner;
        /// <summary>
        /// Position reported by Index. Nothing in this class writes it, and Clone copies it
        /// unchanged.
        /// </summary>
        internal int index;

        /// <summary>
        /// Cached X and Y of _imageBounds. ImageBoundsInternal and the
        /// ImageLeftInternal/ImageTopInternal setters keep these values and the rectangle in step,
        /// so whichever side is written, the other reflects it.
        /// </summary>
        private int _imageLeft;
        private int _imageTop;

        /// <summary>
        /// Cached X, Y, width and height of _textBounds, kept in step both ways in the same manner
        /// as the image fields.
        /// </summary>
        private int _textLeft;
        private int _textTop;
        private int _textWidth;
        private int _textHeight;

        /// <summary>
        /// Item rectangle. left, top and _width mirror its X, Y and Width, while its Height has no
        /// separate copy.
        /// </summary>
        private Rectangle _bounds;
        int left;
        int top;
        private int _width;

        /// <summary>
        /// Created on the first read of FormatStyle and replaced by ResetFormatStyle. It stays null
        /// until then, which ShouldSerializeFormatStyle treats as nothing to save.
        /// </summary>
        private ExplorerBarFormatStyle _formatStyle;
        internal ItemState _state = ItemState.Normal;
        private bool textWrapped;
        #endregion

        /// <summary>
        /// Records whether the last measure laid the text out on more than one line.
        /// </summary>
        internal void SetTextWrapped(bool value)
        {
            textWrapped = value;
        }

        #region Janus XML Layouts Support

        /// <summary>
        /// The item's layout identity is its Key, so items with an empty or repeated key report the
        /// same identifier.
        /// </summary>
        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return key;
            }
        }

        /// <summary>
        /// The item is written as a single object, not as a list of children.
        /// </summary>
        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Writes only values that differ from the defaults Deserialize falls back to, so an
        /// untouched item produces almost no entries; for example, Height is skipped at -1 and
        /// Indent at 0. Each key string is paired with the same field here and in Deserialize, so
        /// both methods must change together whenever a key or field is renamed.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            #region Serialization
            if (Cursor != null)
            {
                info.AddValue("Cursor", Cursor);
            }
            if (!_enabled)
            {
                info.AddValue("VisualEffectEnabled", _enabled);
            }
            if (height != -1)
            {
                info.AddValue("Height", height);
            }
            if (icon != null)
            {
                info.AddValue("Icon", icon);
            }
            if (imageIndex != null)
            {
                info.AddValue("ImageIndex", imageIndex);
            }
            if (_imageAlignment != Alignment.Near)
            {
                info.AddValue("ImageAlignment", _imageAlignment);
            }
            if (key != "")
            {
                info.AddValue("Key", key);
            }
            if (_imageDisabledIndex != -1)
            {
                info.AddValue("ImageSelectedIndex", _imageDisabledIndex);
            }
            if (_imageFocusIndex != -1)
            {
                info.AddValue("ImageDisabledIndex", _imageFocusIndex);
            }
            if (_imageIndex != -1)
            {
                info.AddValue("ImageFocusIndex", _imageIndex);
            }
            if (_imageSelectedIndex != -1)
            {
                info.AddValue("SelectedImageIndex", _imageSelectedIndex);
            }
            if (_itemType != ItemType.LinkButton)
            {
                info.AddValue("ItemType", _itemType);
            }
            if (!_wordWrap)
            {
                info.AddValue("WordWrap", _wordWrap);
            }
            if (ShouldSerializeFormatStyle())
            {
                info.AddValue("FormatStyle", FormatStyle);
            }
            if (container)
            {
                info.AddValue("Container", container);
            }
            // ContainerHeight is saved only when it is zero or more. A value such as -5 is skipped
            // and comes back from Deserialize as the default -1.
            if (_containerHeight >= 0)
            {
                info.AddValue("ContainerHeight", _containerHeight);
            }
            // A non-string tag records its runtime type's full name so Deserialize can try to
            // convert the text back. String tags need no type entry.
            if (tag != null)
            {
                if (tag.GetType() != typeof(string))
                {
                    info.AddValue("TagType", tag.GetType().FullName);
                }
                if (tag.GetType().IsEnum)
                {
                    int tagint = (int) tag;
                    info.AddValue("Tag", tag);
                }
                else
                {
                    if (tag.GetType() != typeof(string))
                    {
                        info.AddValue("TagType", tag.GetType().FullName);
                    }
                    info.AddValue("Tag", tag);
                }
            }
            // TagString is written independently of Tag, and both can be present in one layout.
            if (_tagString != "")
            {
                info.AddValue("TagString", _tagString);
            }
            if (text != "")
            {
                info.AddValue("Text", text);
            }
            if (_alignment != Alignment.Near)
            {
                info.AddValue("ImagePosition", _alignment);
            }
            if (_toolTipText != "")
            {
                info.AddValue("ToolTipText", _toolTipText);
            }
            if (!_visible)
            {
                info.AddValue("Visible", _visible);
            }
            if (indent != 0)
            {
                info.AddValue("Indent", indent);
            }
            #endregion
        }

        /// <summary>
        /// Every key is read with the same default that Serialize uses to decide whether to write
        /// it, so a layout saved from a default item restores the same defaults. Fields are
        /// assigned directly, bypassing setters and their change notices, except Container, which
        /// goes through its property.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            cursor = (Cursor)JanusLayoutReader.GetPropertyValue(info, "Cursor", typeof(Cursor), null);
            _enabled = (bool)JanusLayoutReader.GetPropertyValue(info, "VisualEffectEnabled", typeof(bool), true);
            height = (int)JanusLayoutReader.GetPropertyValue(info, "Height", typeof(int), -1);
            icon = (Icon)JanusLayoutReader.GetPropertyValue(info, "Icon", typeof(Icon), null);
            indent = (int)JanusLayoutReader.GetPropertyValue(info, "Indent", typeof(int), 0);
            imageIndex = (Image)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(Image), null);
            _imageAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "ImageAlignment", typeof(Alignment), Alignment.Near);
            key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
            // Each image index key is read into the same field Serialize wrote under that key. For
            // example, the ImageSelectedIndex entry fills _imageDisabledIndex.
            _imageDisabledIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageSelectedIndex", typeof(int), -1);
            _imageFocusIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageDisabledIndex", typeof(int), -1);
            _imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageFocusIndex", typeof(int), -1);
            _imageSelectedIndex = (int)JanusLayoutReader.GetPropertyValue(info, "SelectedImageIndex", typeof(int), -1);
            _itemType = (ItemType)JanusLayoutReader.GetPropertyValue(info, "ItemType", typeof(ItemType), Janus.Windows.ExplorerBar.ItemType.LinkButton);
            _wordWrap = (bool)JanusLayoutReader.GetPropertyValue(info, "WordWrap", typeof(bool), true);
            // Reading FormatStyle here creates the style if none exists yet. After loading,
            // ShouldSerializeFormatStyle therefore depends only on whether the loaded style is
            // empty.
            this.DeserializeFormatStyle(info, "FormatStyle", FormatStyle);
            // ContainerHeight is read before Container is set through its property. That setter
            // calls AddContainer on an attached control when the flag changes, so the height is
            // already in place at that point.
            _containerHeight = (int)JanusLayoutReader.GetPropertyValue(info, "ContainerHeight", typeof(int), -1);
            Container = (bool)JanusLayoutReader.GetPropertyValue(info, "Container", typeof(bool), false);
            // Tag is always read back as text. A missing entry clears any existing tag.
            string serializedTag = (string)JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(string), null);
            if (serializedTag != null)
            {
                // With a recorded type name, Type.GetType resolves it and
                // PropertyValue.ConvertValue turns the text into that type. If either call throws,
                // the tag keeps the raw string instead of failing the whole load.
                string serializedTagType = (string)JanusLayoutReader.GetPropertyValue(info, "TagType", typeof(string), null);
                if (serializedTagType != null)
                {
                    try
                    {
                        Type tagType = Type.GetType(serializedTagType);
                        tag = PropertyValue.ConvertValue(serializedTag, tagType);
                    }
                    catch
                    {
                        tag = serializedTag;
                    }
                }
                else
                {
                    // Without a type entry, the tag was a string when saved, so the text is used
                    // as is.
                    tag = serializedTag;
                }
            }
            else
            {
                tag = null;
            }
            _tagString = (string)JanusLayoutReader.GetPropertyValue(info, "TagString", typeof(string), "");
            text = (string)JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), "");
            _alignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "ImagePosition", typeof(Alignment), Alignment.Near);
            _toolTipText = (string)JanusLayoutReader.GetPropertyValue(info, "ToolTipText", typeof(string), "");
            _visible = (bool)JanusLayoutReader.GetPropertyValue(info, "Visible", typeof(bool), true);
        }

        /// <summary>
        /// Resetting first makes any format setting absent from the layout return to its default,
        /// instead of keeping the value the style had before loading.
        /// </summary>
        private void DeserializeFormatStyle(JanusLayoutReader reader, string root, ExplorerBarFormatStyle style)
        {
            style.Reset();
            reader.DeserializeObject(root, style);
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the ExplorerBarItem class.
        /// </summary>
        public ExplorerBarItem() : this("")
        {
            
        }

        /// <summary>
        /// Initializes a new instance of the ExplorerBarItem class.
        /// </summary>
        /// <param name="text">The text that will be displayed by the ExplorerBarItem.</param>
        public ExplorerBarItem(string text) : this(text, -1)
        {
            
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Empty is the default key, and Serialize skips it in that case.
        /// </summary>
        private string key = string.Empty;
        /// <summary>
        /// Selection flag read by Selected. Assigning this field directly does not touch the
        /// control's SelectedItem.
        /// </summary>
        internal bool isSelected = false;
        private int indent = 0;
        private int height = -1;
        private Cursor cursor = null;
        private object tag = null;
        private string _tagString = "";
        private Icon icon = null;
        private string text = string.Empty;
        private bool _wordWrap = true;
        private bool _allowCommandClick = true;
        private string _toolTipText = "";
        private bool _enabled = true;
        private bool _visible = true;
        private Alignment _imageAlignment = Alignment.Near;
        private Alignment _alignment = Alignment.Near;
        private Rectangle _imageBounds = Rectangle.Empty;
        private Rectangle _textBounds = Rectangle.Empty;

        /// <summary>
        /// Hosted control for container items. Its Enabled follows the item's Enabled, and its
        /// Bounds follow BoundsInternal.
        /// </summary>
        private ExplorerBarContainerControl _containerControl=null;
        /// <summary>
        /// Also read directly by Serialize, and by ContainerHeight to decide whether a height
        /// change needs a group notice.
        /// </summary>
        internal bool container = false;
        /// <summary>
        /// -1 is the unset value. Serialize writes only values of zero or more.
        /// </summary>
        private int _containerHeight = -1;

        /// <summary>
        /// Gets or sets the key of the item.
        /// </summary>
        [DefaultValue("")]
        [Description("A string that uniquely identifies this ExplorerBarItem in a collection.")]
        public string Key
        {
            get
            {
                return key;
            }
            set
            {
                key = value;
            }
        }

        /// <summary>
        /// Indicates whether the ExplorerBarItem is currently selected.
        /// </summary>
        [DefaultValue(false)]
        public bool Selected
        {
            get
            {
                return isSelected;
            }
            set
            {
                // Only a real change does anything. While attached, selecting makes this item the
                // control's SelectedItem and deselecting sets SelectedItem to null, with
                // isSelected updated first.
                if (isSelected != value)
                {
                    isSelected = value;
                    if(ExplorerBar != null)
                        if (value)
                            ExplorerBar.SelectedItem = this;
                        else
                            ExplorerBar.SelectedItem = null;

                }
            }
        }

        /// <summary>
        /// Gets or sets the distance to indent the item
        /// </summary>
        [Description("Indicates the distance to indent the item")]
        [DefaultValue(0)]
        public int Indent
        {
            get
            {
                return indent;
            }
            set
            {
                if (indent != value)
                {
                    indent = value;
                    // Indent changes raise the items-changed notice rather than the group notice.
                    OnItemChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets the height of the ExplorerBarItem.
        /// </summary>
        [DefaultValue(-1)]
        [LocalizableAttribute(true)]
        [Description("The height of the ExplorerBarItem in pixels.")]
        public int Height
        {
            get
            {
                return height;
            }
            set
            {
                if (height != value)
                {
                    height = value;
                    // Height changes go through OnAppearanceChanging. -1 is the default that
                    // Serialize leaves out.
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets the cursor that is displayed when the mouse pointer is over the item.
        /// </summary>
        [DefaultValue(null)]
        [LocalizableAttribute(true)]
        [Description("The cursor that is displayed when the mouse pointer is over the item.")]
        public Cursor Cursor
        {
            get
            {
                return cursor;
            }
            set
            {
                // Cursor, like Tag, TagString, Key and ToolTipText, is stored without raising any
                // notice.
                cursor = value;
            }
        }

        /// <summary>
        /// Gets or sets a user-defined object that contains data about the control.
        /// </summary>
        [Browsable(false)]
		[DefaultValue(null)]
		[Description("Contains data to associate with the ExplorerBarItem.")]
        public object Tag
        {
            get
            {
                return tag;
            }
            set
            {
                tag = value;
            }
        }

        /// <summary>
        /// Gets or sets a serializable user-defined object that contains data about the control.
        /// </summary>
        [Description("Contains data to associate with the ExplorerBarItem.")]
        [DefaultValue("")]
        public string TagString
        {
            get
            {
                return _tagString;
            }
            set
            {
                _tagString = value;
            }
        }

        /// <summary>
        /// Shallow copy via MemberwiseClone. Reference fields such as the format style, container
        /// control, icon, image and tag are shared with the original. Clearing owner leaves the
        /// copy detached, so its setters notify no collection.
        /// </summary>
        internal ExplorerBarItem Clone()
        {
            ExplorerBarItem item = (ExplorerBarItem) MemberwiseClone();
            item.owner = null;
            return item;
        }

        /// <summary>
        /// Gets or sets the icon that is displayed on the ExplorerBarItem.
        /// </summary>
        [DefaultValue(null)]
        [LocalizableAttribute(true)]
        [Description("The icon that is displayed on the ExplorerBarItem.")]
        public Icon Icon
        {
            get
            {
                return icon;
            }
            set
            {
                // Compared by reference, so assigning the same Icon object again raises no notice.
                if (this.icon != value)
                {
                    this.icon = value;
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets the text displayed on the ExplorerBarItem.
        /// </summary>
        [Description("The text displayed on the ExplorerBarItem.")]
        [DefaultValue("")]
        [LocalizableAttribute(true)]
        public string Text
        {
            get
            {
                return text;
            }
            set
            {
                // Compared with string inequality, so assigning an equal string held in a
                // different instance raises no notice.
                if (value != this.text)
                {
                    text = value;
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Indicates whether the item automatically wraps words to the beginning of the next line when necessary.
        /// </summary>
        [Description("Indicates whether the item automatically wraps words to the beginning of the next line when necessary.")]
        [DefaultValue(true)]
        public bool WordWrap
        {
            get
            {
                return _wordWrap;
            }
            set
            {
                if (_wordWrap != value)
                {
                    _wordWrap = value;
                    OnItemChanging();
                }
            }
        }

        /// <summary>
        /// Internal flag stored without any notice.
        /// </summary>
        internal bool AllowCommandClick
        {
            get
            {
                return _allowCommandClick;
            }
            set
            {
                _allowCommandClick = value;
            }
        }

        /// <summary>
        /// Gets or sets the text that appears as a ToolTip for the ExplorerBarItem.
        /// </summary>
        [DefaultValue("")]
        [LocalizableAttribute(true)]
        [Description("The text that appears as a ToolTip for the ExplorerBarItem.")]
        public string ToolTipText
        {
            get
            {
                return _toolTipText;
            }
            set
            {
                // Stored only on a change, and still without any notice.
                if (_toolTipText != value)
                {
                    _toolTipText = value;
                }
            }
        }

        /// <summary>
        /// Gets the position of the ExplorerBarItem in the ExplorerBarItemCollection.
        /// </summary>
        [Browsable(false)]
        [Description("Gets the position of the ExplorerBarItem in the ExplorerBarItemCollection.")]
        public int Index
        {
            get
            {
                // index is the stored position only, not a search through the owning collection.
                return index;
            }
        }

        /// <summary>
        /// Gets or sets whether the ExplorerBarItem is enabled.
        /// </summary>
        [LocalizableAttribute(true)]
        [DefaultValue(true)]
        [Description("Indicates whether the ExplorerBarItem is enabled.")]
        public bool Enabled
        {
            get
            {
                return _enabled;
            }
            set
            {
                if (_enabled != value)
                {
                    _enabled = value;
                    // The hosted control's Enabled is updated before the items-changed notice, so
                    // both already hold the new value when the notice runs.
                    if (_containerControl != null) _containerControl.Enabled = value;
                    OnItemChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets whether the ExplorerBarItem is visible.
        /// </summary>
        [DefaultValue(true)]
        [LocalizableAttribute(true)]
        [Description("Indicates whether the ExplorerBarItem is visible.")]
        public bool Visible
        {
            get
            {
                return _visible;
            }
            set
            {
                if (_visible != value)
                {
                    _visible = value;
                    // Visibility changes raise the group notice rather than the items-changed
                    // notice.
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets how the image should align on the item
        /// </summary>
        [Description("The alignment of the image in the ExplorerBarItem.")]
        [LocalizableAttribute(true)]
        [DefaultValue(Alignment.Near)]
        public Alignment ImageAlignment
        {
            get
            {
                return _imageAlignment;
            }
            set
            {
                // Undefined values, such as an integer cast to Alignment outside its members,
                // throw before any state changes. Setting the current value again raises no
                // notice.
                if (!Enum.IsDefined(typeof(Alignment), value))
                {
                    throw new InvalidEnumArgumentException();
                }
                if (_imageAlignment != value)
                {
                    _imageAlignment = value;
                    OnItemChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets the alignment of the text in the ExplorerBarItem.
        /// </summary>
        [Description("The alignment of the text in the ExplorerBarItem.")]
        [LocalizableAttribute(true)]
        [DefaultValue(Alignment.Near)]
        public Alignment TextAlignment
        {
            get
            {
                return _alignment;
            }
            set
            {
                // Same validation as ImageAlignment: an undefined value throws before anything is
                // stored.
                if (!Enum.IsDefined(typeof(Alignment), value))
                {
                    throw new InvalidEnumArgumentException();
                }
                if (_alignment != value)
                {
                    _alignment = value;
                    OnItemChanging();
                }
            }
        }

        /// <summary>
        /// Setting the whole rectangle refreshes both cached coordinates, and only when the
        /// rectangle actually differs.
        /// </summary>
        internal Rectangle ImageBoundsInternal
        {
            get
            {
                return _imageBounds;
            }
            set
            {
                if (_imageBounds != value)
                {
                    _imageBounds = value;
                    UpdateImageBoundsInternal();
                }
            }
        }

        private void UpdateImageBoundsInternal()
        {
            _imageLeft = _imageBounds.Left;
            _imageTop = _imageBounds.Top;
        }

        /// <summary>
        /// Moves only the X of _imageBounds and leaves its size untouched.
        /// </summary>
        internal int ImageLeftInternal
        {
            get
            {
                return _imageLeft;
            }
            set
            {
                if (_imageLeft != value)
                {
                    _imageLeft = value;
                    _imageBounds.X = _imageLeft;
                }
            }
        }

        internal int ImageTopInternal
        {
            get
            {
                return _imageTop;
            }
            set
            {
                if (_imageTop != value)
                {
                    _imageTop = value;
                    _imageBounds.Y = _imageTop;
                }
            }
        }

        /// <summary>
        /// Whole-rectangle setter that refreshes all four cached text values. For example, (4, 2,
        /// 120, 16) sets _textLeft 4, _textTop 2, _textWidth 120 and _textHeight 16.
        /// </summary>
        internal Rectangle TextBoundsInternal
        {
            get
            {
                return _textBounds;
            }
            set
            {
                if (_textBounds != value)
                {
                    _textBounds = value;
                    UpdateTextBoundsInternal();
                }
            }
        }

        private void UpdateTextBoundsInternal()
        {
            _textLeft = _textBounds.X;
            _textTop = _textBounds.Y;
            _textWidth = _textBounds.Width;
            _textHeight = _textBounds.Height;
        }

        /// <summary>
        /// The per-component setters change one field of _textBounds and leave the other three
        /// cached values as they were.
        /// </summary>
        internal int TextLeftInternal
        {
            get
            {
                return _textLeft;
            }
            set
            {
                if (_textLeft != value)
                {
                    _textLeft = value;
                    _textBounds.X = _textLeft;
                }
            }
        }

        internal int TextTopInternal
        {
            get
            {
                return _textTop;
            }
            set
            {
                if (_textTop != value)
                {
                    _textTop = value;
                    _textBounds.Y = _textTop;
                }
            }
        }

        internal int TextWidthInternal
        {
            get
            {
                return _textWidth;
            }
            set
            {
                if (_textWidth != value)
                {
                    _textWidth = value;
                    _textBounds.Width = _textWidth;
                }
            }
        }

        internal int TextHeightInternal
        {
            get
            {
                return _textHeight;
            }
            set
            {
                if (_textHeight != value)
                {
                    _textHeight = value;
                    _textBounds.Height = _textHeight;
                }
            }
        }

        /// <summary>
        /// Only a changed rectangle is stored. With a hosted control present, that control is
        /// resized to match, inset by one pixel on each side on a flat-border group: bounds X 10
        /// and width 200 give the control X 11 and width 198. An empty rectangle still updates the
        /// item but leaves the control where it was.
        /// </summary>
        internal Rectangle BoundsInternal
        {
            get
            {
                return _bounds;
            }
            set
            {
                if (_bounds != value)
                {
                    _bounds = value;
                    if (_containerControl != null)
                    {
                        Rectangle r = value;
                        if ((ExplorerBar != null) && (ExplorerBar.UseFlatBorder(Group)))
                        {
                            r.X += 1;
                            r.Width -= 2;
                        }
                        if (!value.IsEmpty)
                            _containerControl.Bounds = r;
                    }

                    // The mirrors are refreshed after the control is moved, so left, top and
                    // _width track the new rectangle.
                    UpdateBoundsInternal();
                }
            }
        }
        /// <summary>
        /// Indicates the size and location of the ExplorerBarItem in a Container control.
        /// </summary>
        [Browsable(false)]
        public Rectangle Bounds
        {
            get
            {
                return _bounds;
            }
        }
        private void UpdateBoundsInternal()
        {
            left = _bounds.X;
            top = _bounds.Y;
            _width = _bounds.Width;
        }
        /// <summary>
        /// Unlike BoundsInternal, the per-component setters change only _bounds and never
        /// reposition the hosted control.
        /// </summary>
        internal int LeftInternal
        {
            get
            {
                return left;
            }
            set
            {
                if (left != value)
                {
                    left = value;
                    _bounds.X = left;
                }
            }
        }

        internal int TopInternal
        {
            get
            {
                return top;
            }
            set
            {
                if (top != value)
                {
                    top = value;
                    _bounds.Y = top;
                }
            }
        }

        internal int WidthInternal
        {
            get
            {
                return _width;
            }
            set
            {
                if (_width != value)
                {
                    _width = value;
                    _bounds.Width = _width;
                }
            }
        
        }

        /// <summary>
        /// Clearing the control while Container is on first switches Container off. A new control
        /// is linked back to this item and to its explorer bar only when the item already belongs
        /// to a collection; a control assigned to a detached item is not linked here. Any change
        /// raises the group notice.
        /// </summary>
        [DefaultValue(null)]
        [Description("The ExplorerBarContainerControl associated to the item acting as container for other controls.")]
        public ExplorerBarContainerControl ContainerControl
        {
            get
            {
                return _containerControl;
            }
            set
            {
                if (value != _containerControl)
                {
                    if (container && value == null) Container = false;
                    _containerControl = value;
                    if ((owner != null) && (_containerControl != null))
                    {
                        _containerControl.owner = this.ExplorerBar;
                        _containerControl.item = this;
                    }
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// When the flag flips in either direction on an attached item, the explorer bar's
        /// AddContainer is called with this item. On a detached item only the field changes.
        /// </summary>
        [Description("Indicates whether the item should act as a container for other controls.")]
        [DefaultValue(false)]
        public bool Container
        {
            get
            {
                return container;
            }
            set
            {
                if (container != value)
                {
                    container = value;
                    if (ExplorerBar != null) ExplorerBar.AddContainer(this);
                }
            }
        }

        /// <summary>
        /// The group notice is raised only while Container is on. Otherwise the new height is just
        /// stored.
        /// </summary>
        [Description("The height of the ExplorerBarContainerControl in pixels.")]
        [DefaultValue(-1)]
        [LocalizableAttribute(true)]
        public int ContainerHeight
        {
            get
            {
                return _containerHeight;
            }
            set
            {
                if (_containerHeight != value)
                {
                    _containerHeight = value;
                    if (container)
                        OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Gets or sets the image that is displayed on the ExplorerBarItem.
        /// </summary>
        [DefaultValue(null)]
        [LocalizableAttribute(true)]
        [Description("The image that is displayed on the ExplorerBarItem.")]
        [Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public Image Image
        {
            get
            {
                return imageIndex;
            }
            set
            {
                // Compared by reference, so reassigning the same Image object raises no notice.
                if (this.imageIndex != value)
                {
                    this.imageIndex = value;
                    OnAppearanceChanging();
                }
            }
        }

        /// <summary>
        /// Backing field for Image. It is saved and loaded under the ImageIndex layout key.
        /// </summary>
        private Image imageIndex = null;

        /// <summary>
        /// Gets or sets the index of the image displayed when the item is disabled.
        /// </summary>
        [TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
        [DefaultValue(-1)]
        [Description("The index value of the image displayed by the ExplorerBarGroup when it is disabled.")]
        [Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public int ImageDisabledIndex
        {
            get
            {
                return _imageDisabledIndex;
            }
            set
            {
                if (_imageDisabledIndex != value)
                {
                    _imageDisabledIndex = value;
                    OnAppearanceChanging();
                }
            }
        }
        /// <summary>
        /// -1 is the default for each image index field, and Serialize leaves that value out.
        /// </summary>
        private int _imageDisabledIndex = -1;

        /// <summary>
        /// Gets or sets the index of the image displayed when the item is selected.
        /// </summary>
        [Description("The index value of the image displayed by the ExplorerBarItem when the item is selected.")]
        [TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
        [DefaultValue(-1)]
        [Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public int ImageSelectedIndex
        {
            get
            {
                return _imageSelectedIndex;
            }
            set
            {
                if (_imageSelectedIndex != value)
                {
                    _imageSelectedIndex = value;
                    OnAppearanceChanging();
                }
            }
        }
        private int _imageSelectedIndex = -1;

        /// <summary>
        /// Gets or sets the index of the image displayed when the mouse moves over the item.
        /// </summary>
        [Description("The index value of the image displayed by the ExplorerBarItem when the mouse moves over it.")]
        [TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
        [DefaultValue(-1)]
        [Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public int ImageFocusIndex
        {
            get
            {
                return _imageFocusIndex;
            }
            set
            {
                if (_imageFocusIndex != value)
                {
                    _imageFocusIndex = value;
                    OnAppearanceChanging();
                }
            }
        }
        private int _imageFocusIndex = -1;

        /// <summary>
        /// Indicates the type of the item object represented by the ExplorerBarItem object in the ExplorerBar control.
        /// </summary>
        [Description("Indicates the type of the item represented by the ExplorerBarItem object in the ExplorerBar control.")]
        [DefaultValue(ItemType.LinkButton)]
        public ItemType ItemType
        {
            get
            {
                return _itemType;
            }
            set
            {
                if (_itemType != value)
                {
                    _itemType = value;
                    OnAppearanceChanging();
                }
            }
        }
        /// <summary>
        /// LinkButton is the default that Serialize leaves out and Deserialize falls back to.
        /// </summary>
        private ItemType _itemType = Janus.Windows.ExplorerBar.ItemType.LinkButton;

        /// <summary>
        /// Gets or sets the index of the image displayed by the item.
        /// </summary>
        [DefaultValue(-1)]
        [Description("The index value of the image displayed by the ExplorerBarItem.")]
        [TypeConverter(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexConverter))]
        [Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public int ImageIndex
        {
            get
            {
                return _imageIndex;
            }
            set
            {
                if (_imageIndex != value)
                {
                    _imageIndex = value;
                    OnAppearanceChanging();
                }
            }
        }
        private int _imageIndex = -1;
        internal ItemState itemState = ItemState.Normal;
        #endregion

        /// <summary>
        /// Sets text and item type straight into the fields, so no validation or notice runs.
        /// ImageIndex stays -1.
        /// </summary>
        public ExplorerBarItem(string text, ItemType itemType)
        {
            this.text = text;
            this._itemType = itemType;
        }

        /// <summary>
        /// The parameterless and single-text constructors end here with imageIndex -1.
        /// TextAlignment goes through its setter, which validates the value but raises nothing,
        /// because the field is already Near and no owner exists yet.
        /// </summary>
        public ExplorerBarItem(string text, int imageIndex)
        {
            this.text = text;
            this.TextAlignment = Alignment.Near;
            this._imageIndex = imageIndex;
        }
        #region Private Methods and Overrides

        /// <summary>
        /// Used by the Indent, WordWrap, Enabled, ImageAlignment and TextAlignment setters. It
        /// forwards to the owning collection's NotifyItemsChanged and does nothing when detached.
        /// </summary>
        private void OnItemChanging()
        {
            if (owner != null)
            {
                owner.NotifyItemsChanged();
            }
        }

        /// <summary>
        /// Used by the setters for Height, Icon, Text, Visible, Image, the image indices, ItemType,
        /// ContainerControl and ContainerHeight. It forwards to the collection's NotifyGroup and
        /// does nothing when detached.
        /// </summary>
        private void OnAppearanceChanging()
        {
            if (owner != null)
            {
                owner.NotifyGroup();
            }
        }
        #endregion

        /// <summary>
        /// Simulates the ExplorerBarItem being clicked.
        /// </summary>
        public void InvokeOnClick()
        {
            // A detached item has no control to report to, so the call does nothing.
            if (ExplorerBar != null)
                ExplorerBar.FireItemClick(this);
        }

        #region Advanced Properties
        
        /// <summary>
        /// Gets the ExplorerBar control containing the ExplorerBarItem.
        /// </summary>
        [Browsable(false)]
        public ExplorerBar ExplorerBar
        {
            get
            {
                // Resolved through owner and its group on every read rather than cached.
                if (owner != null) return owner.Group.ExplorerBar;
                return null;
            }
        }

        /// <summary>
        /// Gets the ExplorerBarGroup containing the ExplorerBarItem.
        /// </summary>
        [Browsable(false)]
        public ExplorerBarGroup Group
        {
            get
            {
                if (owner != null) return owner.Group;
                return null;
            }
        }

        /// <summary>
        /// Gets the ExplorerBarFormatStyle object used to draw this item in the ExplorerBar control.
        /// </summary>
        [Description("The ExplorerBarFormatStyle object used to draw this item in the ExplorerBar control.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(typeof(ExpandableObjectConverter))]
        public ExplorerBarFormatStyle FormatStyle
        {
            get
            {
                // Created lazily with this item passed to the style's constructor, so reading the
                // property never returns null.
                if (_formatStyle == null)
                    _formatStyle = new ExplorerBarFormatStyle(this);

                return _formatStyle;
            }
        }

        /// <summary>
        /// Resets the FormatStyle to default value.
        /// </summary>
        public void ResetFormatStyle()
        {
            // The old style's owner link is cleared before it is replaced, so a style still held
            // elsewhere no longer points at this item.
            if (_formatStyle != null) _formatStyle.owner = null;
            _formatStyle = new ExplorerBarFormatStyle(this);
        }

        /// <summary>
        /// Determines whether the format style has to be serialized.
        /// </summary>
        /// <returns>true if the format style has to be serialized, otherwise false.</returns>
        public bool ShouldSerializeFormatStyle()
        {
            // Also serves as the designer's ShouldSerialize hook by naming convention. It returns
            // false when the style was never created or holds no settings.
            return _formatStyle != null && !_formatStyle.IsEmpty;
        }
        #endregion
    }

    /// <summary>
    /// Converter for the <see cref="ExplorerBarItem"/> class.
    /// </summary>
    public class ExplorerBarItemConverter : TypeConverter
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ExplorerBarItemConverter"/> class.
        /// </summary>
        public ExplorerBarItemConverter()
        {

        }

        /// <summary>
        /// Returns whether this converter can convert the object to the specified type, using the specified context.
        /// </summary>
        /// <param name="context">An <see cref="ITypeDescriptorContext"/> that provides a format context. </param>
        /// <param name="destinationType">The <see cref="Type"/> you wish to convert to. </param>
        /// <returns>true if this converter can perform the conversion; otherwise, false.</returns>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {

            // check to see whether the item is supposed to be converted to 
            // an instance descriptor
            if (destinationType == typeof(InstanceDescriptor)) return true;
            // Every other destination type is left to the base TypeConverter.
            return base.CanConvertTo(context, destinationType);
        }

        /// <summary>
        /// Converts the given object to another type. The most common types to convert are to and from a string object. 
        /// The default implementation will make a call to ToString on the object if the object is valid and if the destination type is string. 
        /// If this cannot convert to the destination type, this will throw a <see cref="NotSupportedException"/>.
        /// </summary>
        /// <param name="context">An <see cref="ITypeDescriptorContext"/> that provides a format context. </param>
        /// <param name="culture">The <see cref="CultureInfo"/> to use as the current culture. </param>
        /// <param name="value">The <see cref="Object"/> to convert. </param>
        /// <param name="destinationType">The <see cref="Type"/> to convert the value parameter to. </param>
        /// <returns>The converted object.</returns>
        public override object ConvertTo(ITypeDescriptorContext context,  CultureInfo culture, object value, Type destinationType)
        {
            // The descriptor names the parameterless constructor with no arguments and is marked
            // incomplete. The designer serializer therefore emits that constructor call and then
            // sets each remaining property separately.
            if (destinationType == typeof(InstanceDescriptor))
            {
                // get constructor information
                ConstructorInfo ctor = typeof(ExplorerBarItem).GetConstructor(new Type[0]);

                // create a new instance descriptor with nothing specified.
                InstanceDescriptor id = new InstanceDescriptor(ctor, new object[0],
                                                               false);
                return id;
            }
            // otherwise, just let the base type do it for us.
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
