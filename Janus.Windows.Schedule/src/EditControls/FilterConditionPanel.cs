using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule.EditControls
{
	/// <summary>
	/// The content of the filter-condition editor (ScrollableFilterConditionPanel scrolls it): the condition being edited,
	/// shown in a property grid, the condition as it was before the edit and the Schedule whose
	/// fields the condition refers to. Changed is raised when the condition is edited,
	/// SelectedFilterChanged when another condition is chosen.
	/// </summary>
	internal class FilterConditionPanel : UserControl
	{
		private PropertyGrid grid;
		private ScheduleFilterCondition selectedCondition;
		private ScheduleFilterCondition selectedConditionOriginal;
		private Schedule selectedSchedule;

		internal event EventHandler SelectedFilterChanged;
		internal event EventHandler Changed;
		internal event EventHandler SelectedControlShow;

		internal FilterConditionPanel()
		{
			this.grid = new PropertyGrid();
			this.grid.Dock = DockStyle.Fill;
			this.grid.ToolbarVisible = false;
			this.grid.PropertyValueChanged += new PropertyValueChangedEventHandler(this.grid_PropertyValueChanged);
			this.grid.Enter += new EventHandler(this.grid_Enter);
			this.Controls.Add(this.grid);
			this.Size = new Size(300, 200);
		}

		internal ScheduleFilterCondition SelectedCondition
		{
			get { return this.selectedCondition; }
			set
			{
				if (this.selectedCondition == value)
					return;
				this.selectedCondition = value;
				this.selectedConditionOriginal = value == null ? null : (ScheduleFilterCondition)value.Clone();
				this.grid.SelectedObject = value;
				if (this.SelectedFilterChanged != null)
					this.SelectedFilterChanged(this, EventArgs.Empty);
			}
		}

		/// <summary>The condition as it was when it was chosen.</summary>
		internal ScheduleFilterCondition SelectedConditionOriginal
		{
			get { return this.selectedConditionOriginal; }
			set { this.selectedConditionOriginal = value; }
		}

		internal Schedule SelectedSchedule
		{
			get { return this.selectedSchedule; }
			set { this.selectedSchedule = value; }
		}

		/// <summary>The control that shows the chosen condition.</summary>
		internal Control CurrentControl
		{
			get { return this.grid; }
		}

		/// <summary>Shows the condition even when it is the one shown already.</summary>
		internal void ForceSelectedCondition(ScheduleFilterCondition condition)
		{
			this.selectedCondition = null;
			this.SelectedCondition = condition;
		}

		/// <summary>This editor when it shows the condition, else null.</summary>
		internal FilterConditionPanel HasClosestChildFromCondition(ScheduleFilterCondition condition)
		{
			return this.selectedCondition == condition ? this : null;
		}

		private void grid_PropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
		{
			if (this.Changed != null)
				this.Changed(this, EventArgs.Empty);
		}

		private void grid_Enter(object sender, EventArgs e)
		{
			if (this.SelectedControlShow != null)
				this.SelectedControlShow(this, EventArgs.Empty);
		}
	}
}
