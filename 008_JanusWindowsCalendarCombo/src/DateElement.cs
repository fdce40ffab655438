using System;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The members CalendarCombo calls on a date element, handed on to the ones the element holds.
	/// </summary>
	internal partial class DateElement
	{
		/// <summary>The date with the typed input applied.</summary>
		public DateTime GetEditedValue(DateTime date)
		{
			return ApplyInput(date);
		}

		/// <summary>Loads the element's value from the date, clearing typed input.</summary>
		public void LoadValue(DateTime date)
		{
			SetDate(date);
		}

		public void SetEditing(bool editing)
		{
			Selected = editing;
		}

		public bool IsEditing()
		{
			return Selected;
		}

		public bool ProcessChar(char key, DateTime date)
		{
			return ProcessKey(key, date);
		}

		/// <summary>The text shown; a null date shows only the literals and separators.</summary>
		public string GetText(DateTime date, bool isNullDate)
		{
			return GetDisplayText(date, isNullDate);
		}
	
		/// <summary>Draws the element at left, top in a cell width wide, which becomes its bounds.</summary>
		private void b(System.Drawing.Graphics g, System.Drawing.Font font, int left, int top, int width, DateTime date)
		{
			Bounds = new System.Drawing.Rectangle(left, top, width, font.Height);
			g.DrawString(GetDisplayText(date, false), font, System.Drawing.SystemBrushes.WindowText, Bounds, DrawFormat);
		}
	}
}
