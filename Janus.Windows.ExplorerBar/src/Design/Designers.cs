using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.ExplorerBar.Design
{
	// Designer-only classes named in the part's attributes; they change nothing at run time.

	/// <summary>The designer of the ExplorerBar control.</summary>
	internal class ExplorerBarDesigner : ControlDesigner
	{
	}

	/// <summary>The designer of an ExplorerBarContainerControl.</summary>
	internal class ContainerDesigner : ParentControlDesigner
	{
	}

	/// <summary>The layout manager page of the groups designer.</summary>
	internal class LayoutManagerPage : UserControl, IExplorerBarEditorPage
	{
		public ExplorerBar ExplorerBar { get; set; }

		public event EventHandler SelectTab;

		public bool CommitChanges()
		{
			return true;
		}
	}
}

namespace Janus.Windows.ExplorerBar
{
	/// <summary>Converts a flags enumeration (OwnerDrawnArea, ThemedAreas) to and from its comma-separated names.</summary>
	internal class FlagsEnumConverter : EnumConverter
	{
		public FlagsEnumConverter(Type type) : base(type)
		{
		}
	}
}
