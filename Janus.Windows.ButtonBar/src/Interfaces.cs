using System;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// What the bar, its groups and its items share: the bar they belong to. Format styles keep
	/// their owner through it.
	/// </summary>
	internal interface IButtonBarOwner
	{
		ButtonBar ButtonBar { get; }
	}
}

namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// A page of the groups designer, docked into one of its tabs.
	/// </summary>
	internal interface IButtonBarEditorPage : IDisposable
	{
		ButtonBar ButtonBar { get; set; }
		DockStyle Dock { get; set; }
		bool CommitChanges();
		event EventHandler SelectTab;
	}
}

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The object a ButtonBar keeps as its objectMonitor; nothing is asked of it.
	/// </summary>
	internal class ObjectMonitor
	{
	}
}
