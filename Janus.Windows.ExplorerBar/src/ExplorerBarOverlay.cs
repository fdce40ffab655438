using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// The child control MeasureGroups lays over the whole client area; it shows only while its
	/// Value is not zero.
	/// </summary>
	internal class ExplorerBarOverlay : Control
	{
		private readonly ExplorerBar owner;

		internal ExplorerBarOverlay(ExplorerBar owner)
		{
			this.owner = owner;
			this.Visible = false;
		}

		internal int Value { get; set; }
	}
}
