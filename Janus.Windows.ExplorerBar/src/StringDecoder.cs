/// <summary>
/// Subtracts one fixed offset from every character of the input and returns the interned string.
/// </summary>
internal static class StringDecoder
{
	internal static string Decode(string text)
    {
		char[] chars = text.ToCharArray();
		int num = chars.Length;

		while(num > 0)
		{
				char ch2 = chars[--num];
				chars[num] = (char) (ch2 - '\x1469');
		}
		return string.Intern(new string(chars));
	}
}
