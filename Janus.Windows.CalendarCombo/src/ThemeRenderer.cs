using System;
using System.Drawing;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// Draws the CalendarCombo's border and buttons with the Windows visual styles (uxtheme).
	/// Each call returns false when no theme data is at hand, and the caller then draws them
	/// itself.
	/// </summary>
	internal class ThemeRenderer
	{
		internal static bool DrawBorder(Graphics graphics, Rectangle bounds, bool enabled)
		{
			return XPButtonPainter.DrawXPButtonEdge(graphics, bounds, enabled);
		}

		internal static bool DrawDropDownButton(Graphics graphics, Rectangle bounds, bool hot, bool pressed, bool enabled)
		{
			// COMBOBOX, CP_DROPDOWNBUTTON.
			return DrawPart("COMBOBOX", 1, State(hot, pressed, enabled), bounds, graphics);
		}

		internal static bool DrawUpButton(Graphics graphics, Rectangle bounds, bool hot, bool pressed, bool enabled)
		{
			// SPIN, SPNP_UP.
			return DrawPart("SPIN", 1, State(hot, pressed, enabled), bounds, graphics);
		}

		internal static bool DrawDownButton(Graphics graphics, Rectangle bounds, bool hot, bool pressed, bool enabled)
		{
			// SPIN, SPNP_DOWN.
			return DrawPart("SPIN", 2, State(hot, pressed, enabled), bounds, graphics);
		}

		internal static bool DrawCheckBox(Graphics graphics, Rectangle bounds, bool hot, bool pressed, bool isChecked, bool enabled)
		{
			// BUTTON, BP_CHECKBOX: the checked states follow the four unchecked ones.
			int state = State(hot, pressed, enabled) + (isChecked ? 4 : 0);
			Rectangle box = new Rectangle(bounds.Left + (bounds.Width - 13) / 2, bounds.Top + (bounds.Height - 13) / 2, 13, 13);
			return DrawPart("BUTTON", 3, state, box, graphics);
		}

		/// <summary>Normal 1, hot 2, pressed 3, disabled 4.</summary>
		private static int State(bool hot, bool pressed, bool enabled)
		{
			if (!enabled)
				return 4;
			if (pressed)
				return 3;
			if (hot)
				return 2;
			return 1;
		}

		private static bool DrawPart(string themeClass, int part, int state, Rectangle bounds, Graphics graphics)
		{
			IntPtr hTheme;
			try
			{
				hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, themeClass);
			}
			catch (Exception)
			{
				return false;
			}
			if (hTheme == IntPtr.Zero)
				return false;
			IntPtr hdc = graphics.GetHdc();
			try
			{
				NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(bounds);
				NativeMethods.DrawThemeBackground(hTheme, hdc, part, state, rect, rect);
			}
			finally
			{
				graphics.ReleaseHdc(hdc);
				NativeMethods.CloseThemeData(ref hTheme);
			}
			return true;
		}
	}
}
