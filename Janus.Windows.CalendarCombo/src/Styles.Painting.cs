using System.Drawing;

namespace Janus.Windows.CalendarCombo
{
	// The members the Calendar, the CalendarCombo and their painters call on the styles, handed
	// on to the ones the styles hold.

	public partial class CalendarFormatStyle
	{
		/// <summary>A format style has no opacity of its own; 1 leaves the background's.</summary>
		internal float Opacity
		{
			get { return 1.0f; }
		}

		/// <summary>The solid background of a day cell.</summary>
		internal Brush BackgroundBrush(bool trailing)
		{
			return GetBackgroundBrush(Rectangle.Empty);
		}

	}

	public partial class ControlStyle
	{
		/// <summary>Drops the pens and brushes made from the old system colors.</summary>
		internal void ResetSystemColors()
		{
			DisposeResources();
			UpdateFormatStyles();
		}
	}
}
