/*
 * Contracts for designer pages: collection pages expose a selected object, report which
 * ToolbarOptions they support, commit or unload, and raise change events, while plain pages bind
 * to a TimeLine and can ask for their tab to be selected.
 */
using System;
using System.ComponentModel;
using System.Drawing;

namespace Janus.Windows.TimeLine.Design.Designer
{
	internal interface ICollectionPage
	{
		object SelectedObject { get; set; }

		bool CommitChanges();

		bool Support(ToolbarOptions option);

		Image ItemImage { get; set; }

		event EventHandler SelectedObjectChanged;

		event EventHandler RefreshTree;

		void SetSite(ISite site);

		void Unload();
	}

	internal interface IPage
	{
		TimeLine TimeLine { get; set; }

		bool CommitChanges();

		event EventHandler SelectTab;

		void Unload();
	}

	[Flags]
	internal enum ToolbarOptions
	{
		None = 0,
		Add = 1,
		Remove = 2,
		Clear = 4,
		MoveUp = 8,
		MoveDown = 16,
		RetrieveStructure = 32,
		All = 63
	}
}
