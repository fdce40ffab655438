/*
 * Holds one-pixel margins on each side plus horizontal and vertical gaps of five, all as public
 * fields.
 */
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo 
{
	internal class CalendarSpacing
	{
		public int Left = 1; 
		public int Top = 1; 
		public int Right = 1;
		public int Bottom = 1;

		public int HorizontalGap = 5;
		public int VerticalGap = 5;

		internal CalendarSpacing()
		{
		}
	}
}
