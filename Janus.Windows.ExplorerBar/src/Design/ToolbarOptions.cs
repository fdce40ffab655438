/*
 * Flag set of editor toolbar actions; IObjectEditorPage.Support tests one.
 */
using System;
namespace Janus.Windows.ExplorerBar.Design
{
	[Flags()]
	internal enum ToolbarOptions
	{
		None = 0,
		Add = 1,
		Remove = 2,
		Clear = 4,
		MoveUp = 8,
		MoveDown = 0x10,
		All = 0x3f
	}
}
