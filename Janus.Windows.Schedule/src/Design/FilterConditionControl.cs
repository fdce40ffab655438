using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Schedule.EditControls;

namespace Janus.Windows.Schedule.Design
{
	/// <summary>
	/// The condition editor of the filter-condition dialog (FilterConditionDialog): the condition being edited and
	/// the Schedule whose fields it refers to, shown in the filter editor FilterConditionPanel.
	/// </summary>
	internal class FilterConditionControl : UserControl
	{
		private FilterConditionPanel editor;

		internal FilterConditionControl()
		{
			this.editor = new FilterConditionPanel();
			this.editor.Dock = DockStyle.Fill;
			this.Controls.Add(this.editor);
		}

		internal ScheduleFilterCondition FilterCondition
		{
			get { return this.editor.SelectedCondition; }
			set { this.editor.SelectedCondition = value; }
		}

		internal Schedule Schedule
		{
			get { return this.editor.SelectedSchedule; }
			set { this.editor.SelectedSchedule = value; }
		}
	}
}
