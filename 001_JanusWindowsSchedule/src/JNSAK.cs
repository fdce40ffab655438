using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>A list of headers or time rows (JNSAJ), with the date they belong to.</summary>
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

	/// <summary>A header or time row: its bounds, caption, date and time, and its selected and active (hot) states.</summary>
	internal class JNSAJ
	{
		internal Rectangle Bounds;
		internal string Text = string.Empty;
		internal DateTime Date;
		internal bool Selected;
		internal bool Active;
	}
}
