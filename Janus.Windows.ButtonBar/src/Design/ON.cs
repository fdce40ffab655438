using System;

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// An entry of the groups designer's layout list: the layout (BBobj, the list's value) and
	/// the text shown for it (Display).
	/// </summary>
	internal class ON
	{
		private object value;
		private string display;

		internal ON(object value, string display)
		{
			this.value = value;
			this.display = display;
		}

		public object BBobj
		{
			get { return value; }
		}

		public string Display
		{
			get { return display; }
		}

		public override string ToString()
		{
			return display;
		}
	}
}
