/*
 * Contract for a designer page that edits one selected object, commits its changes and reports
 * which toolbar actions it supports.
 */
using System;
using System.Drawing;

namespace Janus.Windows.ExplorerBar.Design
{
	internal interface IObjectEditorPage
    {
		object SelectedObject { get; set; }
		Image ItemImage { get; set; }
		event EventHandler SelectedObjectChanged;
		bool CommitChanges();
		bool Support(ToolbarOptions option);
	}
}
