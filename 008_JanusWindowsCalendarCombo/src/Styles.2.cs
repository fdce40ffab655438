using System.Drawing;

namespace Janus.Windows.CalendarCombo
{
	// The members the Calendar, the CalendarCombo and their painters call on the styles, handed
	// on to the ones the styles hold.

	public partial class CalendarFormatStyle
	{
		internal void PopulateVisualStylesProperties(VisualStyle visualStyle)
		{
			ApplyVisualStyle(visualStyle);
		}

		internal PredefinedStyle PredefinedStyle
		{
			get { return StyleKind; }
		}

		/// <summary>A format style has no opacity of its own; 1 leaves the background's.</summary>
		internal float Opacity
		{
			get { return 1.0f; }
		}

		internal Brush BackgroundBrush(Rectangle bounds)
		{
			return GetBackgroundBrush(bounds);
		}

		/// <summary>The solid background of a day cell.</summary>
		internal Brush BackgroundBrush(bool trailing)
		{
			return GetBackgroundBrush(Rectangle.Empty);
		}

		internal void Dispose()
		{
			DisposeResources();
		}
	}

	public partial class CalendarBackgroundStyle
	{
		internal Brush BackgroundBrush(Rectangle bounds, int alpha)
		{
			return GetBrush(bounds, alpha);
		}

		internal void Dispose()
		{
			DisposeBrush();
		}
	}

	public partial class ControlStyle
	{
		internal Rectangle Draw(Graphics graphics, Rectangle bounds, bool hover, bool pressed, bool standAlone)
		{
			return DrawButton(graphics, bounds, hover, pressed, standAlone);
		}

		internal void Draw(Graphics graphics, Rectangle bounds, int direction, bool pressed, bool hot, bool enabled)
		{
			DrawArrow(graphics, bounds, direction, pressed, hot, enabled);
		}

		/// <summary>Drops the pens and brushes made from the old system colors.</summary>
		internal void ResetSystemColors()
		{
			DisposeResources();
			UpdateFormatStyles();
		}

		internal void Dispose()
		{
			DisposeResources();
		}
	}
}
