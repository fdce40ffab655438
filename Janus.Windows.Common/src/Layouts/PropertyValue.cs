/*
 * Converts one named value between a .NET object and an XML element of a layout, in both
 * directions. Serialize writes primitives as invariant-culture text, objects with a two-way
 * TypeConverter as that text, and IJanusXmlLayoutsSupport objects as nested elements through
 * JanusLayoutWriter. Images, icons and ISerializable objects go either inline as base64 with a
 * value-kind attribute or, when a layout is supplied and raw saving is off, as a reference id
 * registered in that layout. Reading starts from FromXmlNode, which keeps a deep copy of the
 * element in innerNode; GetValue(Type) then picks the decoding path from the requested type, while
 * the internal GetValue() picks it from the stored value-kind attribute. ConvertValue and
 * ConvertObjectToString are the shared static text conversions, and ParseValue is the last resort
 * for base64 binary-serialized data, limited by SerializedValueBinder.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security;
using System.Security.Permissions;
using System.Xml;

namespace Janus.Windows.Common.Layouts
{
    /// <summary>
    /// Holds a named property value and converts it to and from its layout XML form.
    /// </summary>
    [ComVisible(false)]
    public class PropertyValue
    {
        /// <summary>
        /// Each name and marker below is computed once when the type is first used.
        /// ValueKindAttribute tags inline runtime objects, and GetValue compares its value with
        /// ImageValueKind, IconValueKind and SerializedValueKind, the same markers Serialize
        /// writes.
        /// </summary>
        private static readonly string ValueKindAttribute = global::a.q("ᒼᓝᓛᓎᓊᓖᒽᓢᓙᓎ");
        private static readonly string ImageValueKind = global::a.q("ᒲᓖᓊᓐᓎ");
        private static readonly string IconValueKind = global::a.q("ᒲᓌᓘᓗ");
        private static readonly string SerializedValueKind = global::a.q("ᒼᓎᓛᓒᓊᓕᓒᓣᓊᓋᓕᓎ");
        /// <summary>
        /// ReferenceAttribute carries the key of a layout reference, and GetValue(Type) checks it
        /// before anything else. The layout type and version attributes are written only when
        /// LayoutType is set.
        /// </summary>
        private static readonly string ReferenceAttribute = global::a.q("ᒻᓎᓏᓎᓛᓎᓗᓌᓎ");
        private static readonly string LayoutTypeAttribute = global::a.q("ᒵᓊᓢᓘᓞᓝᒽᓢᓙᓎ");
        private static readonly string LayoutVersionAttribute = global::a.q("ᒵᓊᓢᓘᓞᓝᒿᓎᓛᓜᓒᓘᓗ");
        private static readonly string LayoutVersionValue = global::a.q("ᒚᒗᒚ");
        private static readonly string IdentifierAttribute = global::a.q("ᒲᒭ");
        private static readonly string CollectionAttribute = global::a.q("ᒬᓘᓕᓕᓎᓌᓝᓒᓘᓗ");
        private static readonly string CollectionAttributeValue = global::a.q("ᓝᓛᓞᓎ");
        /// <summary>
        /// These are the two child elements of an inline image. The alpha element is written first,
        /// and only when some pixel is not fully opaque.
        /// </summary>
        private static readonly string AlphaDataElement = global::a.q("ᒽᓛᓊᓗᓜᓙᓊᓛᓎᓗᓌᓢᒭᓊᓝᓊ");
        private static readonly string ImageDataElement = global::a.q("ᒲᓖᓊᓐᓎᒭᓊᓝᓊ");
        /// <summary>
        /// NullText is what ConvertObjectToString returns for null or DBNull.
        /// UnableToStoreTypeMessage is the format string for the exception it throws, filled with
        /// the value's type.
        /// </summary>
        private static readonly string NullText = global::a.q("ᓤᓗᓞᓕᓕᓦ");
        private static readonly string UnableToStoreTypeMessage = global::a.q("ᒾᓗᓊᓋᓕᓎᒉᓝᓘᒉᓜᓝᓘᓛᓎᒉᓝᓢᓙᓎᒉᓤᒙᓦᒉᓒᓗᓝᓘᒉᓁᓖᓕ");

        /// <summary>
        /// Creates a property value from a layout XML node.
        /// </summary>
        /// <param name="node"></param>
        public static PropertyValue FromXmlNode(XmlNode node, IJanusLayout layout)
        {
            // XmlConvert.DecodeName undoes the EncodeLocalName that Serialize applies, so a name
            // with a space, stored as My_x0020_Prop, comes back as My Prop.
            PropertyValue pv = new PropertyValue(XmlConvert.DecodeName(node.Name), null);
            pv.layout = layout;
            // A deep clone keeps the value readable after the source document changes. Value stays
            // null, because reading happens later through GetValue or DeserializeObject.
            pv.innerNode = node.CloneNode(true);
            return pv;
        }

        /// <summary>
        /// Inner node if any object is still to be serialized.
        /// </summary>
        internal XmlNode innerNode = null;
        /// <summary>
        /// False by default, so when a layout is given, images, icons and objects without a two-way
        /// string converter are stored as layout references. Serialize switches it to true when no
        /// layout is given, and it stays true for later calls on this instance.
        /// </summary>
        internal bool saveRuntimeObjects = false;
        private IJanusLayout layout;

        /// <summary>
        /// Gets or sets whether a runtime object (image, icon, serializable) is written inline
        /// with its value kind rather than as a layout reference.
        /// </summary>
        public bool IsRawValue
        {
            get { return saveRuntimeObjects; }
            set { saveRuntimeObjects = value; }
        }

        /// <summary>
        /// Initializes a custom property.
        /// </summary>
        public PropertyValue(string name, object value)
        {
            this.name = name;
            this.value = value;
        }

        /// <summary>
        /// When set, Serialize writes it as an attribute of the element, together with
        /// LayoutVersionValue, before any value content.
        /// </summary>
        private string layoutType = null;

        /// <summary>
        /// Gets or sets the class type full name identifier of a reference type, or null if it does not apply.
        /// </summary>
        public string LayoutType
        {
            get
            {
                return layoutType;
            }
            set
            {
                layoutType = value;
            }
        }

        private string name = string.Empty;

        /// <summary>
        /// Gets or set the property name.
        /// </summary>
        public string Name
        {
            get
            {
                return this.name;
            }
            set
            {
                this.name = value;
            }
        }

        private object value;

        /// <summary>
        /// Gets or sets the property value.
        /// </summary>
        public object Value
        {
            get
            {
                return this.value;
            }
            set
            {
                this.value = value;
            }
        }

        /// <summary>
        /// Deserializes an object from the <see cref="PropertyValue"/> data.
        /// </summary>
        /// <param name="targetInstance">The target instance.</param>
        /// <remarks>
        /// You should use <see cref="GetValue(Type)"/> for simple property values.
        /// Use DeserializeObject if the property value type implements <see cref="IJanusXmlLayoutsSupport"/> internally.
        /// </remarks>
        public void DeserializeObject(object targetInstance)
        {
            // Nothing is read when the value was not loaded from XML or there is no target to
            // fill.
            if (innerNode == null || targetInstance == null)
            {
                return;
            }
            // Targets that don't implement IJanusXmlLayoutsSupport are left unchanged.
            if (typeof(IJanusXmlLayoutsSupport).IsAssignableFrom(targetInstance.GetType()))
            {
                JanusLayoutReader reader;
                // When this value has no layout of its own, a target that is itself a layout
                // serves as the reader's layout, so references inside the node resolve against the
                // target.
                if (layout == null && targetInstance is IJanusLayout)
                {
                    reader = JanusLayoutReader.FromParentNode(innerNode, (IJanusLayout)targetInstance);
                }
                else
                {
                    reader = JanusLayoutReader.FromParentNode(innerNode, layout);
                }
                ((IJanusXmlLayoutsSupport)targetInstance).Deserialize(reader);
            }
        }

        /// <summary>
        /// Gives callers a reader over the stored node so they can read nested values by hand. It
        /// returns null when the value did not come from XML.
        /// </summary>
        public JanusLayoutReader GetLayoutReader()
        {
            if (innerNode == null)
            {
                return null;
            }
            return JanusLayoutReader.FromParentNode(innerNode, layout);
        }

        private object GetLayoutReferenceValue(XmlNode node)
        {
            if (node == null)
            {
                return null;
            }
            // The attribute's text is the reference id that Serialize wrote, and it is looked up
            // in the layout's reference collection. An unknown id or a missing layout yields null
            // rather than an exception.
            string key = node.Value;
            if (layout != null && layout.LayoutReferences[key] != null)
            {
                return layout.LayoutReferences[key].Instance;
            }
            return null;
        }

        /// <summary>
        /// Decodes only values stored inline with a value-kind attribute: an image, an icon held as
        /// base64 text, or a binary-serialized object. A node without the attribute, with an
        /// unknown kind, or with a serialized kind but no text yields null.
        /// </summary>
        internal object GetValue()
        {
            if (innerNode == null)
            {
                return null;
            }
            XmlNode valueKindAttr = innerNode.Attributes.GetNamedItem(ValueKindAttribute);
            if (valueKindAttr == null)
            {
                return null;
            }
            string valueKind = valueKindAttr.Value;
            if (valueKind == ImageValueKind)
            {
                return GetImage(innerNode);
            }
            if (valueKind == IconValueKind)
            {
                if (innerNode.FirstChild == null)
                    return null;
                return GetIcon(innerNode.FirstChild.Value);
            }
            if (valueKind == SerializedValueKind)
            {
                if (innerNode.FirstChild != null)
                    return ParseValue(innerNode.FirstChild.Value);
            }
            return null;
        }

        /// <summary>
        /// Retrieves the property value, optionally casting it to the specified <see cref="Type"/> parameter.
        /// </summary>
        /// <param name="destinationType">The expected/destination type.</param>
        /// <returns>The position value, eventually converted to the specified type.</returns>
        /// <remarks>Use this method to retrieve simple and complex property values.</remarks>
        public object GetValue(Type destinationType)
        {
            // A value not created from XML has nothing to decode; the Value property is not
            // consulted here.
            if (this.innerNode == null)
            {
                return null;
            }

            // Check if the property value is a runtime object.
            XmlNode isReferenceAttr = this.innerNode.Attributes.GetNamedItem(ReferenceAttribute);
            // A reference wins over every type check: the layout's instance is returned whatever
            // destinationType asks for.
            if (isReferenceAttr != null)
            {
                return GetLayoutReferenceValue(isReferenceAttr);
            }

            // First check Complex Values because they should implement dedicated serializing mechanisms.
            if (typeof(IJanusXmlLayoutsSupport).IsAssignableFrom(destinationType))
            {
                object result;
                try
                {
                    // The type is created through its public parameterless constructor and then
                    // filled by DeserializeObject. A failed permission demand, a missing
                    // constructor or a deserialization error all end in a null result.
                    ReflectionPermission permission = new ReflectionPermission(ReflectionPermissionFlag.AllFlags);
                    permission.Demand();

                    IJanusXmlLayoutsSupport instance = (IJanusXmlLayoutsSupport)Activator.CreateInstance(destinationType, false);
                    this.DeserializeObject(instance);
                    result = instance;
                }
                catch
                {
                    result = null;
                }
                return result;
            }

            if (destinationType == typeof(RawXML))
            {
                // RawXML receives the node's inner markup unparsed, mirroring the WriteRaw call in
                // Serialize.
                return new RawXML(this.innerNode.InnerXml);
            }

            // Image and its subclasses go through GetImage, which reads either the alpha and image
            // child elements or a single serialized blob.
            if (typeof(Image).IsAssignableFrom(destinationType))
            {
                return GetImage(this.innerNode);
            }
            // An icon is stored as base64 text directly in the element, so only the first child's
            // value is needed.
            if (destinationType == typeof(System.Drawing.Icon))
            {
                if (this.innerNode.FirstChild == null)
                {
                    return null;
                }
                return GetIcon(this.innerNode.FirstChild.Value);
            }

            if (destinationType == typeof(char))
            {
                if (this.innerNode.FirstChild == null)
                {
                    return null;
                }
                // Serialize wraps a char in backticks, so a stored 'a' reads as `a`; with Length
                // 3, Substring(1, 1) gives "a" before conversion. Text without both backticks is
                // converted as it stands.
                string value = (string)ConvertValue(this.innerNode.FirstChild.Value, typeof(string));
                if (value.StartsWith("`") && value.EndsWith("`") && value.Length > 1)
                {
                    return ConvertValue(value.Substring(1, 1), destinationType);
                }
                return ConvertValue(value, destinationType);
            }
            // An element with no text, such as one holding an empty string, reads back as
            // string.Empty for strings and Color.Empty for colors; other types get null.
            if (this.innerNode.FirstChild == null)
            {
                if (destinationType == typeof(string))
                {
                    return string.Empty;
                }
                if (destinationType == typeof(System.Drawing.Color))
                {
                    return System.Drawing.Color.Empty;
                }
                return null;
            }

            // All remaining types, including enums, TimeSpan, Guid and converter-backed types, go
            // through ConvertValue with the invariant culture.
            return PropertyValue.ConvertValue(this.innerNode.FirstChild.Value, destinationType);
        }

        /// <summary>
        /// Serializes the property value, including type checks to the current buffer.
        /// </summary>
        /// <param name="xmlWriter"></param>
        internal void Serialize(XmlWriter xmlWriter, IJanusLayout inputLayout)
        {
            // Without a layout there is nowhere to register references, so runtime objects have to
            // be written inline.
            if (inputLayout == null)
            {
                this.saveRuntimeObjects = true;
            }

            // The name is encoded so that any string forms a legal element name; FromXmlNode
            // decodes it.
            xmlWriter.WriteStartElement(XmlConvert.EncodeLocalName(name));
            // Attributes must come before any content of the element, so the layout type,
            // identifier, collection and value-kind attributes are each written ahead of the value
            // in their branch.
            if (layoutType != null)
            {
                xmlWriter.WriteStartAttribute(LayoutTypeAttribute, null);
                xmlWriter.WriteString(layoutType);
                xmlWriter.WriteEndAttribute();
                xmlWriter.WriteStartAttribute(LayoutVersionAttribute, null);
                xmlWriter.WriteString(LayoutVersionValue);
                xmlWriter.WriteEndAttribute();
            }

            try
            {
                // A null value produces an empty element, which GetValue(Type) reads back as
                // string.Empty, Color.Empty or null.
                if (value != null)
                {
                    // Verify object complex objects support.
                    if (value is IJanusXmlLayoutsSupport)
                    {
                        IJanusXmlLayoutsSupport iValue = (IJanusXmlLayoutsSupport)value;
                        // The identifier and collection flag come from the object and become
                        // attributes. The object's own Serialize then fills a JanusLayoutWriter,
                        // whose XML is written inside this element.
                        if (iValue.Identifier != null)
                        {
                            xmlWriter.WriteStartAttribute(IdentifierAttribute, null);
                            xmlWriter.WriteString(iValue.Identifier);
                            xmlWriter.WriteEndAttribute();
                        }
                        if (iValue.IsCollection)
                        {
                            xmlWriter.WriteStartAttribute(CollectionAttribute, null);
                            xmlWriter.WriteString(CollectionAttributeValue);
                            xmlWriter.WriteEndAttribute();
                        }
                        JanusLayoutWriter writer = new JanusLayoutWriter();
                        ((IJanusXmlLayoutsSupport)value).Serialize(writer);
                        writer.WriteXml(xmlWriter, inputLayout);
                    }
                    else
                    {
                        // Support to RawXML structure to set XML content.
                        if (this.value.GetType() == typeof(RawXML))
                        {
                            // The XML text is written unescaped as the element's content, and
                            // GetValue(Type) returns it through InnerXml.
                            xmlWriter.WriteRaw(((RawXML)this.value).XML);
                        }
                        else
                        {
                            // Primitive types, strings, DateTime and DBNull have a TypeCode other
                            // than Object and are written as text. Everything else needs one of
                            // the special cases below.
                            if (Type.GetTypeCode(value.GetType()) != TypeCode.Object)
                            {
                                try
                                {
                                    if (value is DateTime)
                                    {
                                        // The invariant culture keeps the text independent of the
                                        // machine's culture, so ConvertValue, which also parses
                                        // invariantly, reads it back. A bool is written as True or
                                        // False, which ConvertValue matches without regard to
                                        // case.
                                        xmlWriter.WriteString(((DateTime)value).ToString(CultureInfo.InvariantCulture));
                                    }
                                    else if (value is bool)
                                    {
                                        if ((bool)value)
                                        {
                                            xmlWriter.WriteString(bool.TrueString);
                                        }
                                        else
                                        {
                                            xmlWriter.WriteString(bool.FalseString);
                                        }
                                    }
                                    else if (value is char)
                                    {
                                        // Backticks wrap the char, so 'a' is stored as `a`;
                                        // GetValue(Type) removes them when char is requested.
                                        xmlWriter.WriteString("`" + Convert.ToString(value, CultureInfo.InvariantCulture) + "`");
                                    }
                                    else if (value is IConvertible)
                                    {
                                        xmlWriter.WriteString(((IConvertible)value).ToString(CultureInfo.InvariantCulture));
                                    }
                                    else
                                    {
                                        xmlWriter.WriteString(Convert.ToString(value, CultureInfo.InvariantCulture));
                                    }
                                }
                                catch
                                {
                                    // If the specialized conversion throws, the general
                                    // Convert.ToString with the invariant culture is tried
                                    // instead.
                                    xmlWriter.WriteString(Convert.ToString(value, CultureInfo.InvariantCulture));
                                }
                            }
                            else
                            {
                                if (value is TimeSpan)
                                {
                                    // TimeSpan and Guid use their default formats, which
                                    // ConvertValue parses back with TimeSpan.Parse and the Guid
                                    // constructor.
                                    xmlWriter.WriteString(value.ToString());
                                }
                                else if (value is Guid)
                                {
                                    xmlWriter.WriteString(value.ToString());
                                }
                                else if (this.saveRuntimeObjects && value is System.Drawing.Image)
                                {
                                    // For an inline image the kind attribute goes first, then an
                                    // optional alpha element and the image element, both holding
                                    // base64 data.
                                    xmlWriter.WriteStartAttribute(ValueKindAttribute, null);
                                    xmlWriter.WriteString(ImageValueKind);
                                    xmlWriter.WriteEndAttribute();
                                    MemoryStream alphaStream = new MemoryStream();
                                    // SaveImage fills alphaStream with one alpha byte per pixel
                                    // only for images with an alpha pixel format. It leaves the
                                    // stream empty when every pixel is opaque.
                                    MemoryStream mainStream = SaveImage((System.Drawing.Image)value, alphaStream);
                                    if (mainStream != null)
                                    {
                                        // An empty alpha stream means no alpha element is written,
                                        // so GetImage returns the main image as decoded.
                                        if (alphaStream.Length > 0)
                                        {
                                            xmlWriter.WriteStartElement(AlphaDataElement);
                                            xmlWriter.WriteBase64(alphaStream.ToArray(), 0, (int)alphaStream.Length);
                                            xmlWriter.WriteEndElement();
                                        }
                                        xmlWriter.WriteStartElement(ImageDataElement);
                                        xmlWriter.WriteBase64(mainStream.ToArray(), 0, (int)mainStream.Length);
                                        xmlWriter.WriteEndElement();
                                        mainStream.Close();
                                        mainStream = null;
                                    }
                                    alphaStream.Close();
                                }
                                else if (this.saveRuntimeObjects && value is System.Drawing.Icon)
                                {
                                    // Icon bytes go straight into the element as base64 text, with
                                    // no child element. If saving fails, the catch leaves the kind
                                    // attribute with no data.
                                    xmlWriter.WriteStartAttribute(ValueKindAttribute, null);
                                    xmlWriter.WriteString(IconValueKind);
                                    xmlWriter.WriteEndAttribute();
                                    MemoryStream iconStream = new MemoryStream();
                                    try
                                    {
                                        ((System.Drawing.Icon)value).Save(iconStream);
                                        xmlWriter.WriteBase64(iconStream.ToArray(), 0, (int)iconStream.Length);
                                        // Avoid memory leak.
                                        iconStream.Flush();
                                        iconStream.Close();
                                    }
                                    catch { }
                                    iconStream = null;
                                }
                                else
                                {
                                    // A type converter that works both to and from string takes
                                    // precedence over binary serialization and references.
                                    string conversionResult = GetStringValueFromTypeConverter(value);
                                    if (conversionResult != null)
                                    {
                                        xmlWriter.WriteString(conversionResult);
                                    }
                                    else if (this.saveRuntimeObjects)
                                    {
                                        // Only ISerializable objects are binary-serialized inline;
                                        // any other object without a converter leaves the element
                                        // empty when saving inline.
                                        if (value is ISerializable)
                                        {
                                            xmlWriter.WriteStartAttribute(ValueKindAttribute, null);
                                            xmlWriter.WriteString(SerializedValueKind);
                                            xmlWriter.WriteEndAttribute();

                                            // The permission assert lets the BinaryFormatter run.
                                            // The resulting bytes are base64-encoded as the
                                            // element text, which ParseValue reads back.
                                            SecurityPermission securityPermission = new SecurityPermission(SecurityPermissionFlag.SerializationFormatter);
                                            try
                                            {
                                                securityPermission.Assert();
                                                BinaryFormatter bf = new BinaryFormatter();
                                                MemoryStream ms = new MemoryStream();
                                                bf.Serialize(ms, value);
                                                ms.Flush();
                                                xmlWriter.WriteBase64(ms.ToArray(), 0, (int)ms.Length);
                                                // Avoid memory leak.
                                                ms.Close();
                                                SecurityPermission.RevertAssert();
                                                ms = null;
                                            }
                                            catch { }
                                        }
                                    }
                                    else
                                    {
                                        // Add TypeRef for Reference Types.
                                        JanusLayoutReference reference = inputLayout.LayoutReferences.Add(value);
                                        // The object is added to the layout's references and only
                                        // its id is written. GetLayoutReferenceValue resolves the
                                        // id back to the instance when the layout is read.
                                        xmlWriter.WriteStartAttribute(ReferenceAttribute, null);
                                        xmlWriter.WriteString(reference.ReferenceId);
                                        xmlWriter.WriteEndAttribute();
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure while writing the value is shown in a message box instead of being
                // thrown, so the caller goes on with the next value.
                System.Windows.Forms.MessageBox.Show(ex.ToString());
            }
            // The element is closed after the catch, whether or not the value was written.
            xmlWriter.WriteEndElement();
        }

        private Image GetImage(Stream mainStream, byte[] alphaByteArray)
        {
            // A non-empty alpha array means the transparency is held separately, so the image has
            // to be rebuilt pixel by pixel.
            if (alphaByteArray != null && alphaByteArray.Length > 0)
            {
                // Can not be disposed because it is the result of this function.
                return GetAlphaImage(mainStream, alphaByteArray);
            }

            return Image.FromStream(mainStream);
        }

        private Image GetAlphaImage(Stream mainStream, byte[] alphaByteArray)
        {
            // The decoded bitmap only supplies colors, and GetAlphaImage copies them into a new
            // bitmap, so this one is disposed here.
            Bitmap bmp = (Bitmap)Image.FromStream(mainStream);
            Image im = GetAlphaImage(bmp, alphaByteArray);
            bmp.Dispose();
            return im;
        }

        private Image GetAlphaImage(Bitmap image, byte[] alphaByteArray)
        {
            Bitmap output = new Bitmap(image.Width, image.Height);
            int width = image.Width;
            int height = image.Height;

            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < image.Width; x++)
                {
                    // The alpha array is row-major with one byte per pixel, in the order
                    // SaveAlphaValues writes it. In a 4-pixel-wide image, pixel x=1, y=2 reads
                    // alphaByteArray[9].
                    int index = y * width + x;
                    // Color.FromArgb(alpha, color) keeps the decoded pixel's red, green and blue
                    // and replaces only its alpha.
                    output.SetPixel(x, y, Color.FromArgb(
                        alphaByteArray[index],
                        image.GetPixel(x, y)));
                }
            }

            return output;
        }

        private MemoryStream SaveImage(Image image, MemoryStream stream)
        {
            MemoryStream mainStream;
            try
            {
                // Images with an alpha channel are split into a main stream and a separate alpha
                // stream; all others are saved in their own format.
                if (Image.IsAlphaPixelFormat(image.PixelFormat))
                {
                    mainStream = GetAlphaSaveStream(image, stream);
                }
                else
                {
                    mainStream = new MemoryStream();
                    image.Save(mainStream, image.RawFormat);
                }
            }
            catch
            {
                // Any failure of the first attempt falls back to BMP.
                mainStream = new MemoryStream();
                image.Save(mainStream, System.Drawing.Imaging.ImageFormat.Bmp);
            }
            mainStream.Flush();
            // The position is reset so that a reader starts at the beginning; Serialize itself
            // uses ToArray and Length.
            mainStream.Position = 0;
            return mainStream;
        }

        private MemoryStream GetAlphaSaveStream(Image image, MemoryStream stream)
        {
            MemoryStream mainStream = new MemoryStream();
            // A PNG is stored as JPEG and any other alpha image as BMP. On reading, the
            // transparency is restored from the alpha bytes that SaveAlphaValues writes.
            if (image.RawFormat.Guid == System.Drawing.Imaging.ImageFormat.Png.Guid)
            {
                image.Save(mainStream, System.Drawing.Imaging.ImageFormat.Jpeg);
            }
            else
            {
                image.Save(mainStream, System.Drawing.Imaging.ImageFormat.Bmp);
            }
            mainStream.Flush();
            mainStream.Position = 0;

            this.SaveAlphaValues(image, stream);

            return mainStream;
        }

        private void SaveAlphaValues(Image image, Stream stream)
        {
            // Copying into a Bitmap makes GetPixel available for any Image subclass.
            Bitmap bmp = new Bitmap(image);
            bool AnyAlphaValue = false;
            for (int y = 0; y < bmp.Height; y++)
            {
                for (int x = 0; x < bmp.Width; x++)
                {
                    byte alpha = bmp.GetPixel(x, y).A;
                    stream.WriteByte(alpha);

                    // A single pixel below 255 is enough for the alpha data to be kept.
                    if (alpha < System.Byte.MaxValue)
                    {
                        AnyAlphaValue = true;
                    }
                }
            }
            bmp.Dispose();
            if (!AnyAlphaValue)
            {
                // For a fully opaque image, for example 2 by 2 pixels, the four bytes written are
                // dropped, so Serialize writes no alpha element.
                stream.SetLength(0);
            }
        }

        private static string GetStringValueFromTypeConverter(object value)
        {
            try
            {
                Type valueType = value.GetType();
                // Inherited attributes count, and only the first TypeConverterAttribute found is
                // used.
                object[] Attributes = valueType.GetCustomAttributes(typeof(TypeConverterAttribute), true);

                if (Attributes.Length > 0)
                {
                    TypeConverterAttribute attr = (TypeConverterAttribute)Attributes[0];
                    // Attr.ConverterTypeName is like: 
                    // System.Drawing.ColorTypeConverter, System.Drawing, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a
                    Type converterType = Type.GetType(attr.ConverterTypeName);

                    // Now create a new instance of a converter.
                    TypeConverter Converter = (TypeConverter)Activator.CreateInstance(converterType, false);

                    // Convert to a string.
                    if (Converter.CanConvertFrom(typeof(String)) && Converter.CanConvertTo(typeof(String)))
                    {
                        // The invariant culture makes the text match what
                        // GetValueFromTypeConverter parses, since it also uses the invariant
                        // culture.
                        string result = (string)(Converter.ConvertTo(null, System.Globalization.CultureInfo.InvariantCulture, value, typeof(string)));
                        return result;
                    }
                }
            }
            catch
            {}
            // Any failure, including a converter type that can't be loaded or created, returns
            // null, so Serialize moves on to the inline or reference options.
            return null;
        }

        /// <summary>
        /// Performs the same lookup as GetStringValueFromTypeConverter. A missing or one-way
        /// converter, or any error, ends in InvalidCastException instead of null, which
        /// ConvertObjectToString turns into its own exception.
        /// </summary>
        private static string GetRequiredStringValueFromTypeConverter(object value)
        {
            try
            {
                object[] converterAttributes = value.GetType().GetCustomAttributes(typeof(TypeConverterAttribute), true);

                if (converterAttributes.Length > 0)
                {
                    TypeConverterAttribute converterAttribute = (TypeConverterAttribute)converterAttributes[0];
                    TypeConverter converter = (TypeConverter)Activator.CreateInstance(Type.GetType(converterAttribute.ConverterTypeName), false);

                    // Only converters working both ways are accepted.
                    if (converter.CanConvertFrom(typeof(string)) && converter.CanConvertTo(typeof(string)))
                    {
                        return (string)converter.ConvertTo(null, CultureInfo.InvariantCulture, value, typeof(string));
                    }
                }
            }
            catch
            {}
            throw new InvalidCastException();
        }

        private static object GetValueFromTypeConverter(string value, Type destinationType)
        {
            try
            {
                // Unlike the writing side, only attributes declared on the destination type itself
                // are considered, not inherited ones.
                object[] Attributes = destinationType.GetCustomAttributes(typeof(TypeConverterAttribute), false);

                if (Attributes.Length > 0)
                {
                    TypeConverterAttribute attr = (TypeConverterAttribute)Attributes[0];

                    Type converterType = Type.GetType(attr.ConverterTypeName);

                    // Now create a new instance of a converter.
                    TypeConverter Converter = (TypeConverter)Activator.CreateInstance(converterType, false);

                    // Convert from a string.
                    if (Converter.CanConvertFrom(typeof(String)))
                    {
                        // Only conversion from string is required here.
                        object result = Converter.ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, value);
                        return result;
                    }
                }
            }
            catch
            {}
            // Reached when no converter applies or the conversion failed. ConvertValue catches
            // this and falls back to ParseValue.
            throw new InvalidCastException();
        }

        /// <summary>
        /// DBNull counts as empty, so database nulls are stored as NullText.
        /// </summary>
        private static bool IsEmpty(object value)
        {
            if (value == null)
            {
                return true;
            }
            if (Convert.IsDBNull(value))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Gives the text form of a value for storage: NullText for null or DBNull, invariant text
        /// for primitive types, the default format for Guid, and a two-way TypeConverter for other
        /// objects. Any other object makes it throw.
        /// </summary>
        public static string ConvertObjectToString(object value)
        {
            if (IsEmpty(value))
            {
                return NullText;
            }
            string valueAsString;
            if (Type.GetTypeCode(value.GetType()) != TypeCode.Object)
            {
                try
                {
                    if (value is DateTime)
                    {
                        valueAsString = ((DateTime)value).ToString(CultureInfo.InvariantCulture);
                    }
                    else if (value is bool)
                    {
                        if ((bool)value)
                        {
                            valueAsString = bool.TrueString;
                        }
                        else
                        {
                            valueAsString = bool.FalseString;
                        }
                    }
                    else if (value is IConvertible)
                    {
                        valueAsString = ((IConvertible)value).ToString(CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        valueAsString = Convert.ToString(value, CultureInfo.InvariantCulture);
                    }
                }
                catch
                {
                    valueAsString = Convert.ToString(value, CultureInfo.InvariantCulture);
                }
            }
            else
            {
                if (value is System.Guid)
                {
                    return value.ToString();
                }
                try
                {
                    string result = GetRequiredStringValueFromTypeConverter(value);
                    valueAsString = result;
                }
                catch
                {
                    // The message is built from UnableToStoreTypeMessage, with the value's type as
                    // its argument.
                    throw new Exception(string.Format(UnableToStoreTypeMessage, value.GetType()));
                }
            }
            return valueAsString;
        }

        /// <summary>
        /// Parses with the invariant culture, matching the text that Serialize and
        /// ConvertObjectToString write.
        /// </summary>
        public static object ConvertValue(string value, Type destinationType)
        {
            return ConvertValue(value, destinationType, CultureInfo.InvariantCulture);
        }

        public static object ConvertValue(string value, Type destinationType, CultureInfo cultureInfo)
        {
            if (value == null)
            {
                return null;
            }

            // Enums report their underlying integer type code rather than Object. They are
            // therefore caught here and parsed by name, ignoring case, before the numeric
            // conversions.
            if (Type.GetTypeCode(destinationType) != TypeCode.Object)
            {
                // Handle Enums properly, because can not be converted with Convert.ChangeType method.
                if(destinationType.IsEnum)
                {
                    return Enum.Parse(destinationType, value, true);
                }
                try
                {
                    string StringValue = value;
                    IConvertible Convertible = StringValue;
                    CultureInfo Culture = cultureInfo;

                    switch (Type.GetTypeCode(destinationType))
                    {
                        case TypeCode.Boolean:
                            // Only text equal to True, in any case, gives true; False, an empty
                            // string or any other text gives false.
                            if (string.Compare(StringValue, bool.TrueString, true) == 0)
                            {
                                return true;
                            }
                            else
                            {
                                return false;
                            }
                        // For example, "42" to Int32 gives 42. Text that doesn't parse, or that
                        // overflows such as "300" to Byte, throws and is retried below by
                        // Convert.ChangeType.
                        case TypeCode.Byte:
                            return Convertible.ToByte(Culture);
                        case TypeCode.Int16:
                            return Convertible.ToInt16(Culture);
                        case TypeCode.Int32:
                            return Convertible.ToInt32(Culture);
                        case TypeCode.Int64:
                            return Convertible.ToInt64(Culture);
                        case TypeCode.Single:
                            return Convertible.ToSingle(Culture);
                        case TypeCode.Double:
                            return Convertible.ToDouble(Culture);
                        case TypeCode.Decimal:
                            return Convertible.ToDecimal(Culture);
                        case TypeCode.DateTime:
                            return Convertible.ToDateTime(Culture);
                    }
                }
                catch
                { }

                // String, Char, SByte, the unsigned types and any type whose parse failed above
                // end here. This call is not guarded and may throw to the caller.
                return Convert.ChangeType(value, Type.GetTypeCode(destinationType), cultureInfo);
            }

            if (destinationType == typeof(TimeSpan))
            {
                try
                {
                    // Text that TimeSpan.Parse rejects gives TimeSpan.Zero instead of an error.
                    return TimeSpan.Parse(value);
                }
                catch
                {
                    return TimeSpan.Zero;
                }
            }
            if (destinationType == typeof(Guid))
            {
                try
                {
                    // Malformed text gives Guid.Empty.
                    return new Guid(value);
                }
                catch
                {
                    return Guid.Empty;
                }
            }

            if (destinationType == typeof(Color))
            {
                // An empty string gives Color.Empty without going through the converter.
                if (value.Length == 0)
                {
                    return Color.Empty;
                }
                return GetValueFromTypeConverter(value, destinationType);
            }
            try
            {
                // When the destination type is object, the text itself is the value.
                if (destinationType == typeof(object))
                {
                    return value;
                }
                return GetValueFromTypeConverter(value, destinationType);
            }
            catch
            {
                // When no converter applies, the text is tried as base64 binary-serialized data.
                // If that fails too, ParseValue returns the text unchanged.
                return ParseValue(value);
            }
        }

        private System.Drawing.Icon GetIcon(string value)
        {
            // The text holds base64 icon bytes, as Serialize writes them.
            byte[] temp = Convert.FromBase64String(value);
            MemoryStream ImageStream = new MemoryStream(temp, 0, temp.Length);
            System.Drawing.Icon icon = null;

            try
            {
                icon = new System.Drawing.Icon(ImageStream);
            }
            catch
            {
                // If the bytes aren't an icon file, they are tried as a binary-serialized Icon.
                icon = (System.Drawing.Icon)ParseValue(value);
            }
            finally
            {
                temp = null;
                // The stream is closed in the finally block on both paths.
                ImageStream.Close();
            }
            return icon;
        }

        private Image GetImage(XmlNode node)
        {
            try
            {
                // A first child without children is plain text holding a single serialized blob.
                // Otherwise the first child is one of the named data elements that Serialize
                // writes.
                if (!node.FirstChild.HasChildNodes)
                {
                    return (Image)ParseValue(node.FirstChild.Value);
                }
                // Either element may be missing. Without the image element the result is null;
                // without the alpha element the image is returned as decoded.
                XmlNode alphaNode = JanusLayoutMerger.GetNamedNode(node, AlphaDataElement, null);
                XmlNode mainImageNode = JanusLayoutMerger.GetNamedNode(node, ImageDataElement, null);

                byte[] alphaByteArray = null;
                MemoryStream mainStream = null;

                if (alphaNode != null)
                {
                    alphaByteArray = Convert.FromBase64String(alphaNode.FirstChild.Value);
                }

                if (mainImageNode != null)
                {
                    byte[] mainByteArray = Convert.FromBase64String(mainImageNode.FirstChild.Value);
                    mainStream = new MemoryStream(mainByteArray, 0, mainByteArray.Length);
                    mainByteArray = null;
                }

                if (mainStream != null)
                {
                    return GetImage(mainStream, alphaByteArray);
                }

                return null;
            }
            catch
            {
                // Any decoding error falls back to treating the first child's text as a serialized
                // image.
                return (Image)ParseValue(node.FirstChild.Value);
            }
        }

        /// <summary>
        /// Returns the deserialized object, or the input string unchanged when the text isn't
        /// base64, the data is corrupt, or the binder refuses a type.
        /// </summary>
        private static object ParseValue(string value)
        {
            SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.SerializationFormatter);
            try
            {
                permission.Assert();
                BinaryFormatter bf = new BinaryFormatter();
                // The binder limits which types deserialization may create.
                bf.Binder = new SerializedValueBinder();
                byte[] temp = Convert.FromBase64String(value);
                MemoryStream ImageStream = new MemoryStream(temp);
                object parsedValue = bf.Deserialize(ImageStream);
                ImageStream.Close();
                SecurityPermission.RevertAssert();

                return parsedValue;
            }
            catch
            {
                return value;
            }
        }

        /// <summary>
        /// Admits only the types a layout holds as serialized data: a custom Cursor, which Serialize writes
        /// through the BinaryFormatter, and the images and icons GetImage and GetIcon fall back to. Any other
        /// type is refused, so ParseValue returns the text.
        /// </summary>
        private sealed class SerializedValueBinder : SerializationBinder
        {
            /// <summary>
            /// Types are matched by full name only; the assembly name passed to BindToType is
            /// ignored.
            /// </summary>
            private static readonly Type[] admittedTypes = { typeof(Bitmap), typeof(System.Drawing.Icon), typeof(Size), typeof(System.Windows.Forms.Cursor) };

            public override Type BindToType(string assemblyName, string typeName)
            {
                foreach (Type type in admittedTypes)
                {
                    if (type.FullName == typeName)
                    {
                        return type;
                    }
                }
                // Throwing here aborts deserialization, and the catch in ParseValue returns the
                // original text.
                throw new SerializationException(typeName);
            }
        }
    }
}
