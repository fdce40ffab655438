namespace Janus.Windows.ExplorerBar
{
	/// <summary>Marks a control that draws itself while disabled.</summary>
	internal interface IIgnoreDisabled
	{
	}
}

namespace Janus.Windows.ExplorerBar
{
	/// <summary>What a group shares with the items of the bar: an id of its own, by which the bar
	/// tells whether the mouse moved on to another group.</summary>
	public abstract class ExplorerBarBase
	{
		private static int lastInstanceID;

		internal readonly int InstanceID = System.Threading.Interlocked.Increment(ref lastInstanceID);
	}

	/// <summary>What an item shares with the groups of the bar: an id of its own, by which the bar
	/// tells whether the mouse moved on to another item.</summary>
	public abstract class JanusUIElement
	{
		private static int lastInstanceID;

		internal readonly int InstanceID = System.Threading.Interlocked.Increment(ref lastInstanceID);
	}
}
