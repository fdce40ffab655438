using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Reflection;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// What the designers and editors ask of their helper: a new key none of the given objects
	/// holds, an order of two values, and the images this assembly carries.
	/// </summary>
	internal class DesignHelper
	{
		private DesignHelper()
		{
		}

		/// <summary>
		/// prefix followed by the first number from start on that no key in keys (a key string, or
		/// the Key of a group or item) equals.
		/// </summary>
		internal static string GetTempKey(Type type, string prefix, int start, IList keys)
		{
			for (int number = start; ; number++)
			{
				string candidate = prefix + number;
				bool used = false;
				foreach (object o in keys)
				{
					string key = o as string;
					if (o is ButtonBarGroup)
						key = ((ButtonBarGroup)o).Key;
					else if (o is ButtonBarItem)
						key = ((ButtonBarItem)o).Key;
					if (key != null && string.Compare(key, candidate, true) == 0)
					{
						used = true;
						break;
					}
				}
				if (!used)
					return candidate;
			}
		}

		/// <summary>
		/// Null and DBNull sort first; strings by the current culture; otherwise IComparable. A
		/// given comparer is used as it is.
		/// </summary>
		internal static int Compare(object val1, object val2, IComparer comparer)
		{
			if (comparer != null)
				return comparer.Compare(val1, val2);
			if (val1 == DBNull.Value)
				val1 = null;
			if (val2 == DBNull.Value)
				val2 = null;
			if (val1 == null)
				return val2 == null ? 0 : -1;
			if (val2 == null)
				return 1;
			if (val1 is string && val2 is string)
				return System.Globalization.CultureInfo.CurrentCulture.CompareInfo.Compare((string)val1, (string)val2);
			if (val1 is IComparable)
				return ((IComparable)val1).CompareTo(val2);
			return 0;
		}

		/// <summary>
		/// An image from this assembly's manifest resources whose name ends with the given path
		/// (folders as dots); null when the assembly does not carry it.
		/// </summary>
		internal static object LoadResource(string path)
		{
			Assembly assembly = typeof(DesignHelper).Assembly;
			string tail = path.Replace('/', '.').Replace('\\', '.');
			foreach (string name in assembly.GetManifestResourceNames())
			{
				if (name.EndsWith(tail, StringComparison.OrdinalIgnoreCase))
				{
					using (Stream stream = assembly.GetManifestResourceStream(name))
						return new Bitmap(Image.FromStream(stream));
				}
			}
			return null;
		}
	}
}
