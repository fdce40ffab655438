// Stands in for the string decoder that the obfuscator of the original build put in the global
// namespace (called as b.a / global::b.a). By the project's rules the hidden strings are not
// decoded: a hands each text on as it is written.
internal static class b
{
    internal static string a(string text)
    {
        return text;
    }
}
