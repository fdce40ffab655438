/*
 * Contract for a designer page bound to an ExplorerBar that commits edits and can ask for its own
 * tab to be selected.
 */
using System;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar.Design
{
	internal interface IExplorerBarEditorPage
    {
		ExplorerBar ExplorerBar { get; set; }
		event EventHandler SelectTab;
		bool CommitChanges();
	}
}
