using System.Runtime.InteropServices;
using System.Xml;

namespace Janus.Windows.Common.Layouts
{
	/// <summary>
	/// This class is used as a JanusXmlElement value type to save any raw XML data.
	/// </summary>
	[ComVisible(false)]
	public struct RawXML
	{
		string xml;

		/// <summary>
		/// Initializes a new instance of the <see cref="RawXML"/> struct.
		/// </summary>
		public RawXML(string xml)
		{
			this.xml = xml;
		}

		#region IXmlSupport members

		/// <summary>
		/// Gets/sets the Xml data.
		/// </summary>
		public string XML
		{
			get { return xml; }
			set { xml = value; }
		}

		/// <summary>
		/// Returns the hash code.
		/// </summary>
		public override int GetHashCode()
		{
			return xml.GetHashCode();
		}

		/// <summary>
		/// Returns true if both objects hold the same XML data.
		/// </summary>
		public override bool Equals(object obj)
		{
			return obj is RawXML && ((RawXML)obj).xml == this.xml;
		}
		
		#endregion
	}
}
