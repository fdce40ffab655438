using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// The converter lets the form designer write these items into generated code as constructor
    /// calls.
    /// </summary>
    [TypeConverter(typeof(ValueListItemConverter))]
    public class TimeLineValueListItem : IJanusXmlLayoutsSupport
    {
        TimeLineValueListItemCollection owner;
        private object itemValue;
        private string text;
        private int imageIndex;
        private Image image = null;

        string IJanusXmlLayoutsSupport.Identifier
        {
            // Items are identified in layouts by Value.ToString(), or by an empty string when
            // Value is null.
            get { return Value == null ? "" : Value.ToString(); }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            image = (Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
            imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
            text = (string)JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), string.Empty);
            // The value is stored as a string together with a type name, the same scheme the
            // stored filter uses for its tag.
            string itemValueString = (string)JanusLayoutReader.GetPropertyValue(info, "ItemValue", typeof(string), null);
            string typeName = "";
            if (itemValueString != null)
            {
                typeName = (string)JanusLayoutReader.GetPropertyValue(info, "ItemValue_type", typeof(string), null);
                if (typeName != null)
                {
                    try
                    {
                        itemValue = PropertyValue.ConvertValue(itemValueString, Type.GetType(typeName));
                    }
                    catch
                    {
                        itemValue = itemValueString;
                    }
                }
                else
                {
                    itemValue = itemValueString;
                }
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (image != null)
            {
                info.AddValue("Image", image);
            }
            if (imageIndex != -1)
            {
                info.AddValue("ImageIndex", imageIndex);
            }
            if (text != string.Empty)
            {
                info.AddValue("Text", text);
            }

            if (itemValue != null)
            {
                if (!(itemValue is String))
                {
                    info.AddValue("ItemValue_type", itemValue.GetType().FullName);
                }
                info.AddValue("ItemValue", itemValue);
            }
        }

        /// <summary>
        /// Defaults are a null value, empty text and ImageIndex -1, meaning no image.
        /// </summary>
        public TimeLineValueListItem()
            : this(null, string.Empty, -1)
        {
        }

        /// <summary>
        /// Initializes a new instance of the TimeLineValueListItem class initialized with the specified value and text.
        /// </summary>
        /// <param name="value">The actual value of the item.</param>
        /// <param name="text">The text displayed in the drop-down, if binding this list to a calendar combo</param>
        public TimeLineValueListItem(object value, string text)
            : this(value, text, -1)
        {

        }

        /// <summary>
        ///  Initializes a new instance of the TimeLineValueListItem class initialized with the specified value, text and imageIndex.
        ///</summary>
        /// <param name="value">The actual value of the item.</param>
        /// <param name="text">The text displayed in the drop-down, if binding this list to a calendar combo</param>
        /// <param name="imageIndex">The Index of the icon from the ImageList</param>
        public TimeLineValueListItem(object value, string text, int imageIndex)
        {
            this.itemValue = value;
            this.text = text;
            this.imageIndex = imageIndex;
        }

        /// <summary>
        /// The owner of this item.
        /// </summary>
        internal TimeLineValueListItemCollection Owner
        {
            get { return owner; }
            set
            {
                if (value != this.owner)
                    owner = value;
            }
        }

        /// <summary>
        /// The TimeLine containing this item instance.
        /// </summary>
        internal TimeLine TimeLine
        {
            get
            {
                if (this.owner == null)
                    return null;

                return owner.GetOwner();
            }
        }

        /// <summary>
        /// Returns or sets the value of this item.
        /// </summary>
        public object Value
        {
            get { return itemValue; }
            set
            {
                // Null values are allowed only while the item has no owning collection.
                if (this.owner != null && value == null)
                    throw new ArgumentNullException();

                if (value != this.itemValue)
                {
                    itemValue = value;
                }
            }
        }

        /// <summary>
        /// The text displayed in the drop-down, if binding this list to a calendar combo
        /// </summary>
        public string Text
        {
            get { return text; }
            set
            {
                if (value != this.text)
                {
                    text = value;
                }
            }
        }

        /// <summary>
        /// The Index of the icon from the ImageList, if using image lists.
        /// </summary>
        public int ImageIndex
        {
            get { return this.imageIndex; }
            set
            {
                if (value != this.imageIndex)
                {
                    imageIndex = value;
                    // Changing the image repaints the owning control; changes to Value or Text do
                    // not.
                    Update();
                }
            }
        }

        /// <summary>
        /// Gets the Image.
        /// </summary>
        /// <param name="imageList">Contains the image list used to provide the item image</param>
        internal Image GetImage(ImageList imageList)
        {
            // An explicit Image takes precedence over ImageIndex.
            if (image != null)
                return image;
            if (imageList != null && this.ImageIndex != -1)
            {
                Image img;
                try
                {
                    // An index that is not valid for the image list returns null instead of
                    // throwing.
                    img = imageList.Images[this.ImageIndex];
                }
                catch
                {
                    img = null;
                }
                return img;
            }
            return null;
        }

        /// <summary>
        /// Explicit icon. To use the ImageList, use ImageIndex.
        /// </summary>
        public Image Image
        {
            get { return this.image; }
            set
            {
                if (value != this.image)
                {
                    this.image = value;
                    Update();
                }
            }
        }

        internal void Update()
        {
            TimeLine timeLine = TimeLine;
            if (timeLine != null)
            {
                timeLine.Invalidate();
            }
        }
    }

    class ValueListItemComparer : IComparer
    {
        internal ValueListItemComparer()
        {

        }
        #region IComparer Members

        public int Compare(object x, object y)
        {
            if (!(x is TimeLineValueListItem) || !(y is TimeLineValueListItem))
                throw new InvalidOperationException();

            string text1 = ((TimeLineValueListItem)x).Text;
            string text2 = ((TimeLineValueListItem)y).Text;

            // Sorts by Text using culture-sensitive comparison; a null Text on x throws.
            return text1.CompareTo(text2);
        }
        #endregion
    }

    public class ValueListItemConverter : TypeConverter
    {
        public ValueListItemConverter()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
                return true;

            return base.CanConvertTo(context, destinationType);
        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
            {
                TimeLineValueListItem item = (TimeLineValueListItem)value;
                Type[] types;
                // The three-argument constructor is used only when an image index is set, so
                // generated code stays short in the common case.
                if (item.ImageIndex != -1)
                {
                    types = new Type[] { typeof(object), typeof(string), typeof(int) };
                }
                else
                {
                    types = new Type[] { typeof(object), typeof(string) };
                }
                ConstructorInfo ci = typeof(TimeLineValueListItem).GetConstructor(types);

                object[] args;
                if (item.ImageIndex != -1)
                {
                    args = new object[] { item.Value, item.Text, item.ImageIndex };
                }
                else
                {
                    args = new object[] { item.Value, item.Text };
                }

                // The descriptor is marked complete only when no explicit Image is set, so the
                // designer writes the Image separately as a property assignment.
                InstanceDescriptor id = new InstanceDescriptor(ci, args, item.Image == null);

                return id;
            }

            return base.ConvertTo(context, culture, value, destinationType);
        }

    }
}
