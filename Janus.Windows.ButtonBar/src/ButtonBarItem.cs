using System;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;

using Janus.Windows.Common.Layouts;
using Janus.Windows.ButtonBar.Design;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents an item in a <see cref="ButtonBar"/> control.
	/// </summary>
	[DefaultProperty("Text"), TypeConverter(typeof(ButtonBarItemConverter))]
	public class ButtonBarItem : IButtonBarOwner, IJanusXmlLayoutsSupport
	{
        /// <summary>
        /// Represents the collection that this item belongs to.
        /// </summary>
        internal ButtonBarItemCollection collection;
        /// <summary>
        /// Represents the index of this item within the parent collection.
        /// </summary>
        internal int index;
        private Cursor cursor = null;
        private string key = string.Empty;
        private object tag = null;
        private string tagString = "";
        internal int dataTypeIndex = 0;
        private string text = string.Empty;
        private string toolTipText = "";
        private bool enabled = true;
        private bool visible = true;
        private Alignment imageAlignment = Alignment.Near;
        private Alignment textAlignment = Alignment.Near;
        private Rectangle bounds = Rectangle.Empty;
        private Rectangle imageBounds = Rectangle.Empty;
        private int bx;
        private int by;
        private int ix;
        private int iy;
        private int iw;
        private int ih;
        private Rectangle textBoundaries;
        private int tx;
        private int ty;
        private int tw;
        private Icon icon = null;
        private Image image = null;
        private int largeImageIndex = -1;
        private int largeDisabledImageIndex = -1;
        private int largeFocusedImageIndex = -1;
        private int imageIndex = -1;
        private int disabledImageIndex = -1;
        private int hotImageIndex = -1;
        internal ItemState state = ItemState.Normal;
        private bool isSelected = false;

        /// <summary>
        /// Creates an instance of the <see cref="ButtonBarItem"/> class.
        /// </summary>
        public ButtonBarItem()
            : this("")
        {
        }

		public ButtonBarItem(string text)
            : this(text, -1)
		{			
		}

        /// <summary>
        /// Creates an item with the given text and small-view image index; the large-view index
        /// stays -1, meaning no image.
        /// </summary>
        public ButtonBarItem(string text, int smallImageIndex)
        {
            // The text is stored directly rather than through the Text setter, so constructing an
            // item never raises an appearance change; the collection is still null here anyway.
            this.text = text;
            this.textAlignment = Alignment.Near;
            this.imageIndex = smallImageIndex;
        }

        /// <summary>
        /// Produces a shallow copy detached from any collection, so Group and ButtonBar return null
        /// on the copy and its setters never notify the original group. Reference fields such as
        /// Icon, Image, Tag and the format style are shared with the source item, not duplicated.
        /// </summary>
        internal ButtonBarItem Clone()
        {
            ButtonBarItem c = (ButtonBarItem)MemberwiseClone();
            c.collection = null;
            return c;
        }

        /// <summary>
        /// Invokes the click of the item on the parent ButtonBar.
        /// </summary>
        public void InvokeOnClick()
        {
            if (ButtonBar != null)
                ButtonBar.FireItemClick(this);
        }

        /// <summary>
        /// Gets or sets the cursor that is displayed when the mouse pointer is over the item.
        /// </summary>
        [DefaultValue(null), Localizable(true), Description("The cursor that is displayed when the mouse pointer is over the item.")]
        public Cursor Cursor
        {
            get
            {
                return cursor;
            }
            set
            {
                cursor = value;
            }
        }

        /// <summary>
        /// Creates an instance of the <see cref="ButtonBarItem"/> class.
        /// </summary>
        /// <param name="text">The text of the item.</param>
        /// <param name="smallImageIndex">The image list index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in small icons view.</param>
        /// <param name="largeImageIndex">The image list index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in large icons view.</param>
		public ButtonBarItem(string text, int smallImageIndex, int largeImageIndex)
        {
            this.text = text;
            // Unlike the two-argument constructor this goes through the TextAlignment setter,
            // which validates the value; it is already Near, so no state change is raised.
            this.TextAlignment = Alignment.Near;
            this.imageIndex = smallImageIndex;
            this.largeImageIndex = largeImageIndex;
        }
		/// <summary>
		/// Gets or sets a string that uniquely identifies this <see cref="ButtonBarItem"/> within a collection.
		/// </summary>
        [Description("A string that uniquely identifies this ButtonBarItem in a collection."), DefaultValue("")]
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
        /// Gets or sets the object that contains data to associate with the <see cref="ButtonBarItem"/>.
        /// </summary>
        [Description("An object that contains data to associate with the ButtonBarItem."), DefaultValue(null), Browsable(false)]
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
        /// Gets or sets the string that contains data to associate with the <see cref="ButtonBarItem"/>.
        /// </summary>
        [Description("A string that contains data to associate with the ButtonBarItem."), DefaultValue("")]
        public string TagString
        {
            get { return tagString; }
            set { tagString = value; }
        }
        /// <summary>
        /// Gets or sets the text displayed on the item.
        /// </summary>
        [Description("The text displayed on the ButtonBarItem."), DefaultValue(""), Localizable(true)]
        public string Text
        {
            get
            {
                return this.text;
            }
            set
            {
                // Only a real change notifies the group, so assigning the same text repeatedly
                // causes no relayout.
                if (value != text)
                {
                    text = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
		/// Gets or sets the text to use as the item's tool tip.
		/// </summary>
        [Description("The text that appears as a ToolTip for the ButtonBarItem."), DefaultValue("")]
		[Localizable(true)]
		public string ToolTipText 
            {
			get 
                {
				return toolTipText;
			}
			set 
                {
				// No notification is raised here, because the tooltip does not affect layout or
				// painting of the item.
				if ( toolTipText != value ) {
					toolTipText = value;
				}
			}
		}

        /// <summary>
        /// Gets the index of the item in the parent collection.
        /// </summary>
        [Browsable(false)]
        public int Index
        {
            get { return index; }
        }

        /// <summary>
        /// Gets or sets whether the button is enabled.
        /// </summary>
        [Localizable(true), Description("Indicates whether the ButtonBarItem is enabled."), DefaultValue(true)]
        public bool Enabled
        {
            get { return enabled; }
            set
            {
                if (enabled != value)
                {
                    enabled = value;
                    // Enabled, ImageAlignment and TextAlignment report a state change, whereas
                    // text, visibility and images report an appearance change; the group handles
                    // the two kinds through different handlers.
                    DoStateChange();
                }
            }
        }
        /// <summary>
        /// Gets or sets whether the button is hidden.
        /// </summary>
        [DefaultValue(true), Localizable(true), Description("Indicates whether the ButtonBarItem is visible.")]
        public bool Visible
        {
            get { return visible; }
            set
            {
                if (visible != value)
                {
                    visible = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets the alignment of the image in the button.
        /// </summary>
        [Localizable(true), DefaultValue(Alignment.Near), Description("The alignment of the image in the ButtonBarItem.")]
        public Alignment ImageAlignment
        {
            get { return imageAlignment; }
            set
            {
                // Enum.IsDefined rejects values cast from integers outside Alignment, so the
                // layout code only ever sees defined members.
                if (!Enum.IsDefined(typeof(Alignment), value))
                    throw new InvalidEnumArgumentException();

                if (imageAlignment != value)
                {
                    imageAlignment = value;
                    DoStateChange();
                }
            }
        }
        /// <summary>
        /// Gets or sets the alignment of the text in the button.
        /// </summary>
        [Localizable(true), DefaultValue(Alignment.Near), Description("The alignment of the text in the ButtonBarItem.")]
        public Alignment TextAlignment
        {
            get { return textAlignment; }
            set
            {
                if (!Enum.IsDefined(typeof(Alignment), value))
                    throw new InvalidEnumArgumentException();

                if (textAlignment != value)
                {
                    textAlignment = value;
                    DoStateChange();
                }
            }
        }

        /// <summary>
        /// Gets or sets the bounds of the item.
        /// </summary>
        internal Rectangle Boundaries
        {
            get { return bounds; }
            set
            {
                if (bounds != value)
                {
                    bounds = value;
                    // The cached bx and by must mirror bounds. Assigning the whole rectangle
                    // refreshes the cache, while the per-coordinate setters below write back into
                    // bounds, so both paths keep the two in sync.
                    UpdateInternalBounds();
                }
            }
        }
        /// <summary>
        /// Only the left and top edges are cached; the width and height of bounds have no separate
        /// fields.
        /// </summary>
        private void UpdateInternalBounds()
        {
            bx = bounds.Left;
            by = bounds.Top;
        }

        internal int BoundsX
        {
            get { return bx; }
            set { if (bx != value) { bx = value; bounds.X = bx; } }
        }
        internal int BoundsY
        {
            get { return by; }
            set { if (by != value) { by = value; bounds.Y = by; } }
        }
        
        /// <summary>
        /// Gets or sets the image bounds of the item.
        /// </summary>
        internal Rectangle ImageBoundaries
        {
            get { return imageBounds; }
            set
            {
                if (imageBounds != value)
                {
                    imageBounds = value;
                    UpdateInternalImageBounds();
                }
            }
        }
        /// <summary>
        /// Keeps ix, iy, iw and ih equal to imageBounds after a whole-rectangle assignment,
        /// mirroring the writes done by the per-component setters.
        /// </summary>
        private void UpdateInternalImageBounds()
        {
            ix = imageBounds.X;
            iy = imageBounds.Y;
            iw = imageBounds.Width;
            ih = imageBounds.Height;
        }

        internal int ImageBoundsX
        {
            get { return ix; }
            set { if (ix != value) { ix = value; imageBounds.X = ix; } }
        }
        internal int ImageBoundsY
        {
            get { return iy; }
            set { if (iy != value) { iy = value; imageBounds.Y = iy; } }
        }
        internal int ImageBoundsW
        {
            get { return iw; }
            set { if (iw != value) { iw = value; imageBounds.Width = iw; } }
        }
        internal int ImageBoundsH
        {
            get { return ih; }
            set { if (ih != value) { ih = value; imageBounds.Height = ih; } }
        }

        /// <summary>
        /// Gets or sets the item's text bounds.
        /// </summary>
        internal Rectangle TextBounds
        {
            get { return textBoundaries; }
            set
            {
                if (textBoundaries != value)
                {
                    textBoundaries = value;
                    UpdateInternalTextBounds();
                }
            }
        }
        /// <summary>
        /// Only X, Y and Width are cached; the text height is read from textBoundaries directly.
        /// </summary>
        private void UpdateInternalTextBounds()
        {
            tx = textBoundaries.X;
            ty = textBoundaries.Y;
            tw = textBoundaries.Width;
        }

        internal int TextBoundsX
        {
            get { return tx; }
            set { if (tx != value) { tx = value; textBoundaries.X = tx; } }
        }
        internal int TextBoundsY
        {
            get { return ty; }
            set { if (ty != value) { ty = value; textBoundaries.Y = ty; } }
        }
        internal int TextBoundsW
        {
            get { return tw; }
            set { if (tw != value) { tw = value; textBoundaries.Width = tw; } }
        }

        /// <summary>
        /// Gets the amount an item object needs to scroll down to be considered fully visible.
        /// </summary>
        internal int VertScroll
        {
            get
            {
                // In large-icons view the item's lowest edge is the bottom of its image, otherwise
                // the bottom of its text. A detached item reports 0.
                if (Group != null)
                    if (Group.View == ButtonBarView.LargeIcons)
                        return imageBounds.Bottom;
                    else
                        return textBoundaries.Bottom;
                else
                    return 0;
            }
        }

        /// <summary>
        /// Gets the bounds of the item in the <see cref="Janus.Windows.ButtonBar.ButtonBar"/>.
        /// </summary>
        [Browsable(false)]
        public Rectangle Bounds
        {
            get
            {
                // When the large-icons text is the selection area, the hit rectangle starts at the
                // text top but spans the full item width and extends down to the item bottom. For
                // example, with item bounds (0,0,80,60) and text bounds (10,40,60,14), the result
                // is (0,40,80,20). In every other case only the text rectangle is used.
                if (Group != null && Group.View == ButtonBarView.LargeIcons && ButtonBar != null && ButtonBar.SelectionArea == SelectionArea.LargeIconsText)
                {
                    Rectangle rect = textBoundaries;
                    rect.X = Boundaries.X;
                    rect.Width = Boundaries.Width;
                    rect.Height = rect.Height + (Boundaries.Bottom - textBoundaries.Bottom);
                    return rect;
                }
                else
                    return textBoundaries;
            }
        }

        /// <summary>
        /// Gets or sets the icon associated with the button.
        /// </summary>
        [DefaultValue(null), Description("The icon that is displayed on the ButtonBarItem."), Localizable(true)]
        public Icon Icon
        {
            get { return icon; }
            set
            {
                if (icon != value)
                {
                    icon = value;
                    DoAppearanceChanged();
                }
            }
        }
        /// <summary>
        /// Gets or sets the image associated with the button.
        /// </summary>
        [Editor(typeof(ImageEditor), typeof(UITypeEditor)), DefaultValue(null), Description("The image that is displayed on the ButtonBarItem."), Localizable(true)]
        public Image Image
        {
            get { return image; }
            set
            {
                if (image != value)
                {
                    image = value;
                    DoAppearanceChanged();
                }
            }
        }
        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in large icons view.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in large icons view."), Editor(typeof(LargeImageIndexEditor), typeof(UITypeEditor))]
        public int LargeImageIndex
        {
            get { return largeImageIndex; }
            set
            {
                if (largeImageIndex != value)
                {
                    largeImageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in large icons view and disabled.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in large icons view and disabled."), Editor(typeof(LargeImageIndexEditor), typeof(UITypeEditor))]
        public int LargeImageDisabledIndex
        {
            get { return largeDisabledImageIndex; }
            set
            {
                if (largeDisabledImageIndex != value)
                {
                    largeDisabledImageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in large icons view and the mouse is over it.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in large icons view and the mouse is over it."), Editor(typeof(LargeImageIndexEditor), typeof(UITypeEditor))]
        public int LargeImageFocusIndex
        {
            get { return largeFocusedImageIndex; }
            set
            {
                if (largeFocusedImageIndex != value)
                {
                    largeFocusedImageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in small icons view and disabled.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in small icons view and disabled."), Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
        public int SmallImageDisabledIndex
        {
            get { return disabledImageIndex; }
            set
            {
                if (disabledImageIndex != value)
                {
                    disabledImageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in small icons view and the mouse is over it.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in small icons view and the mouse is over it."), Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
        public int SmallImageFocusIndex
        {
            get { return hotImageIndex; }
            set
            {
                if (hotImageIndex != value)
                {
                    hotImageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets or sets image list's index value of the image displayed by the <see cref="ButtonBarItem"/> when it is in small view.
        /// </summary>
        [DefaultValue(-1), TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter)), Description("The image list index value of the image displayed by the ButtonBarItem when it is in small view."), Editor(typeof(SmallImageIndexEditor), typeof(UITypeEditor))]
        public int SmallImageIndex
        {
            get { return imageIndex; }
            set
            {
                if (imageIndex != value)
                {
                    imageIndex = value;
                    DoAppearanceChanged();
                }
            }
        }

        /// <summary>
        /// Gets a value indicating whether the item is currently selected.
        /// </summary>
        [Browsable(false)]
        public bool Selected
        {
            get { return isSelected; }
        }

        /// <summary>
        /// Sets the value representing whether the item is currently selected.
        /// </summary>
        /// <param name="isNew">Whether the item is selected.</param>
        internal void SetSelected(bool isNew)
        {
            // The collection check happens only when the value actually changes, so setting the
            // current value on a detached item does not throw.
            if (isNew != isSelected)
            {
                if (collection == null)
                    throw new InvalidOperationException();

                isSelected = isNew;
            }
        }

		/// <summary>
		/// Triggered when the item has undergone a state change,
		/// traverses up the tree and calls its group.
		/// </summary>
        private void DoStateChange()
        {
            // Notifications are sent only while the owning group is selected, because only the
            // selected group lays out and shows its items. Changes made to items of other groups
            // are not propagated at the time they are made.
            if (collection != null && collection.Group.Selected)
            {
				collection.HandleChildStateChange();
            }
        }
        /// <summary>
        /// Triggered when the item has undergone an appearance change,
        /// traverses up the tree and calls its group.
        /// </summary>
        private void DoAppearanceChanged()
        {
            if (collection != null && collection.Group.Selected)
            {
                collection.HandleChildAppearanceChanged();
            }
        }

        /// <summary>
        /// Gets the parent <see cref="ButtonBar"/> control.
        /// </summary>
        [Browsable(false)]
        public ButtonBar ButtonBar
        {
            get
            {
                if (collection != null)
                    return collection.Group.ButtonBar;
                else
                    return null;
            }
        }
        /// <summary>
        /// Gets the parent <see cref="ButtonBarGroup"/>.
        /// </summary>
        [Browsable(false)]
        public ButtonBarGroup Group
        {
            get
            {
                if (collection != null)
                    return collection.Group;
                else
                    return null;
            }
        }

		#region Format Style
        /// <summary>
        /// Created lazily by the getter, so an item that never touches its style carries no style
        /// object and ShouldSerializeFormatStyle returns false.
        /// </summary>
        private ButtonBarFormatStyle formatStyle;
        /// <summary>
        /// Gets or sets a <see cref="Janus.Windows.ButtonBar.ButtonBarFormatStyle"/> object representing the appearance of this item.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        Description("The ButtonBarFormatStyle object used to draw this item in the ButtonBar control."),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public ButtonBarFormatStyle FormatStyle
        {
            get
            {
                // The getter never returns null; the first read creates an empty style owned by
                // this item.
                if (formatStyle == null)
                    formatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);
                return formatStyle;
            }
        }

        /// <summary>
		/// Indiciates whether specific value should be serialized.
		/// </summary>
        public bool ShouldSerializeFormatStyle()
        {
            if (formatStyle == null)
                return false;
            else
                return formatStyle.ShouldSerialize();
        }

        /// <summary>
        /// Causes resetting of the value to occur on object.
        /// </summary>
        public void ResetFormatStyle()
        {
            if (formatStyle == null)
                formatStyle = new ButtonBarFormatStyle(this, PredefinedStyle.None);

            // Reset and relayout happen only when the style holds non-default values. ButtonBar is
            // dereferenced at that point, so it requires the item to be attached to a bar.
            if (formatStyle.ShouldSerialize())
            {
                formatStyle.Reset();
                ButtonBar.RefreshLayout(false);
            }
        }
		#endregion

		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return Key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		/// <summary>
		/// Reset clears an existing style before reading, so properties absent from the layout
		/// return to their defaults instead of keeping old values. When f is null the new style is
		/// local to this method and is not kept by the item.
		/// </summary>
		private void Deserialize(JanusLayoutReader reader, string objectKey, ButtonBarFormatStyle f)
		{
			if (f == null)
			{
				f = new ButtonBarFormatStyle();
			}
			else
			{
				f.Reset();
			}
			reader.DeserializeObject(objectKey, f);
		}

		/// <summary>
		/// Only values that differ from their defaults are written. This keeps the layout small,
		/// and Deserialize supplies the same defaults for any entries that are missing.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (Cursor != null)
				info.AddValue("Cursor", Cursor);
			if (!Enabled)
				info.AddValue("Enabled", Enabled);
			if (Icon != null)
				info.AddValue("Icon", Icon);
			if (Image != null)
				info.AddValue("Image", Image);
			if (ImageAlignment != Alignment.Near)
				info.AddValue("ImageAlignment", ImageAlignment);
			if (Key != "")
				info.AddValue("Key", Key);
			if (LargeImageDisabledIndex != -1)
				info.AddValue("LargeImageDisabledIndex", LargeImageDisabledIndex);
			if (LargeImageFocusIndex != -1)
				info.AddValue("LargeImageFocusIndex", LargeImageFocusIndex);
			if (LargeImageIndex != -1)
				info.AddValue("LargeImageIndex", LargeImageIndex);
			if (Selected)
				info.AddValue("Selected", Selected);
			if (ShouldSerializeFormatStyle())
				info.AddValue("FormatStyle", FormatStyle);
			if (SmallImageDisabledIndex != -1)
				info.AddValue("SmallImageDisabledIndex", SmallImageDisabledIndex);
			if (SmallImageFocusIndex != -1)
				info.AddValue("SmallImageFocusIndex", SmallImageFocusIndex);
			if (SmallImageIndex != -1)
				info.AddValue("SmallImageIndex", SmallImageIndex);
			// The tag is written as its value plus, for non-strings, its full type name, so
			// Deserialize can convert it back. A string tag writes no type name and is restored as
			// a string.
			if (Tag != null) 
			{
				if (Tag.GetType().IsEnum)
				{
					info.AddValue("ValueTypeName", Tag.GetType().FullName);
					int i = (int) Tag;
					info.AddValue("Value", Tag);
				}
				else
				{
					if (Tag.GetType() != typeof (string))
					{
						info.AddValue("ValueTypeName", Tag.GetType().FullName);
					}

					info.AddValue("Value", Tag);
				}
			}
			if (TagString != "")
				info.AddValue("TagString", TagString);
			if (Text != "")
				info.AddValue("Text", Text);
			if (TextAlignment != Alignment.Near)
				info.AddValue("TextAlignment", TextAlignment);
			if (ToolTipText!="")
				info.AddValue("ToolTipText", ToolTipText);
			if (!Visible)
				info.AddValue("Visible", Visible);
		}

		/// <summary>
		/// Fields are assigned directly, bypassing the setters, so loading a layout raises no state
		/// or appearance notifications and skips enum validation. The caller is expected to refresh
		/// afterwards.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			cursor = (System.Windows.Forms.Cursor)JanusLayoutReader.GetPropertyValue(info, "Cursor", typeof(System.Windows.Forms.Cursor), null);
			enabled = (bool)JanusLayoutReader.GetPropertyValue(info, "Enabled", typeof(bool), true);
			icon = (System.Drawing.Icon)JanusLayoutReader.GetPropertyValue(info, "Icon", typeof(System.Drawing.Icon), null);
			image = (System.Drawing.Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(System.Drawing.Image), null);
			imageAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "ImageAlignment", typeof(Alignment), Alignment.Near);
			key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string),"");
			largeDisabledImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "LargeImageDisabledIndex", typeof(int), -1);
			largeFocusedImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "LargeImageFocusIndex", typeof(int), -1);
			largeImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "LargeImageIndex", typeof(int), -1);
			// Selected is restored straight into the field, avoiding SetSelected and its
			// requirement that the item belong to a collection.
			isSelected = (bool)JanusLayoutReader.GetPropertyValue(info, "Selected", typeof(bool), false);
			// FormatStyle is read through its getter, which creates the style if needed, so the
			// loaded values land in the item's own style object.
			Deserialize(info, "FormatStyle", FormatStyle);
			disabledImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "SmallImageDisabledIndex", typeof(int), -1);
			hotImageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "SmallImageFocusIndex", typeof(int), -1);
			imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "SmallImageIndex", typeof(int), -1);
			string v = (string)JanusLayoutReader.GetPropertyValue(info, "Value", typeof(string), null);
			if (v != null)
			{
				string typeName= (string)JanusLayoutReader.GetPropertyValue(info, "ValueTypeName", typeof(string), null);
				// If the type name cannot be resolved or the conversion fails, the raw string is
				// kept as the tag instead of losing the value.
				if (typeName != null)
				{
					try
					{
						Type t = Type.GetType(typeName);
						tag = PropertyValue.ConvertValue(v, t);
					}
					catch
					{
						tag = v;
					}
				}
				else
				{
					tag = v;
				}
			}
			else
			{
				// A layout without a Value entry clears any tag already on the item.
				tag = null;
			}
			tagString = (string)JanusLayoutReader.GetPropertyValue(info, "TagString", typeof(string), "");
			text = (string)JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), "");
			textAlignment = (Alignment)JanusLayoutReader.GetPropertyValue(info, "TextAlignment", typeof(Alignment), Alignment.Near);
			toolTipText = (string)JanusLayoutReader.GetPropertyValue(info, "ToolTipText", typeof(string), "");
			visible = (bool)JanusLayoutReader.GetPropertyValue(info, "Visible", typeof(bool), true);
		}
		#endregion


	}
}
