using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>A list of headers or time rows (HeaderItem), with the date they belong to.</summary>
	internal class HeaderItemCollection : CollectionBase
	{
		private DateTime date;

		internal DateTime Date
		{
			get { return this.date; }
			set { this.date = value; }
		}

		internal void Add(HeaderItem row)
		{
			this.List.Add(row);
		}

		internal HeaderItem this[int index]
		{
			get { return (HeaderItem)this.List[index]; }
		}
	}

	/// <summary>A header or time row: its bounds, caption, date and time, and its selected and active (hot) states.</summary>
	internal class HeaderItem
	{
		internal Rectangle Bounds;
		internal string Text = string.Empty;
		internal DateTime Date;
		internal bool Selected;
		internal bool Active;
	}
}
