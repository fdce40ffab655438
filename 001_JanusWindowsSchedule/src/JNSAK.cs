using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>The time rows of one day column (JNSAJ), with the column's date.</summary>
	internal class JNSAK : CollectionBase
	{
		private DateTime date;

		internal DateTime Date
		{
			get { return this.date; }
			set { this.date = value; }
		}

		internal void Add(JNSAJ row)
		{
			this.List.Add(row);
		}

		internal JNSAJ this[int index]
		{
			get { return (JNSAJ)this.List[index]; }
		}
	}

	/// <summary>One time row of a day column: its bounds and the time of day it stands for.</summary>
	internal class JNSAJ
	{
		internal Rectangle uz;
		internal DateTime Appointment;
	}
}
