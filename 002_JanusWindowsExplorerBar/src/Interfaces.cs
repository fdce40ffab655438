namespace Janus.Windows.ExplorerBar
{
	/// <summary>Marks a control that draws itself while disabled.</summary>
	internal interface IIgnoreDisabled
	{
	}
}

namespace Janus.Windows.ExplorerBar
{
	/// <summary>What a group shares with the items of the bar.</summary>
	public abstract class ExplorerBarBase
	{
	}

	/// <summary>What an item shares with the groups of the bar.</summary>
	public abstract class JanusUIElement
	{
	}
}
