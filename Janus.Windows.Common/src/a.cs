// Stands in for the string decoder that the obfuscator of the original build put in the global
// namespace (called as global::a.q in Layouts/PropertyValue.cs). By the project's rules the hidden
// strings are not decoded: q hands each text on in its XML-name-encoded form (the hidden text
// itself is no valid XML name), so writing and reading a layout use the same names.
internal static class a
{
    internal static string q(string text)
    {
        return System.Xml.XmlConvert.EncodeLocalName(text);
    }
}
