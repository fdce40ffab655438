/*
 * Static helpers for the TimeLine control: they draw small button images and borders, blend
 * colors, map between two day-of-week enums, test date ranges, and compare values for sorting and
 * grouping. The image builders create a 14-pixel bitmap. They paint it using BlendColors and
 * DrawRectangleBorder, and the caller gets the finished image. CompareByInterval sends date
 * intervals to CompareDates and everything else to CompareValues through Compare. Those comparers
 * share a rule: null and DBNull sort before any value. The wrappers that touch Windows Forms or
 * GDI assert a Code Access Security permission, then revert it in a finally block.
 */
using System;
using System.Security;
using System.Security.Permissions;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Collections;
using System.Globalization;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Pairs any object with a display name; ToString returns the name, so a list or combo box
	/// holding these shows the name rather than the object's own text.
	/// </summary>
	public class ObjectName
	{
		private object objectValue;
		private string objectName;

		/// <summary>
		/// Only code in this assembly can create instances, but callers outside it can still change
		/// both values through the public setters.
		/// </summary>
		internal ObjectName( object obj, string name ) 
		{
			objectValue = obj;
			objectName = name;
		}

		/// <summary>
		/// Object
		/// </summary>
		public object Object
		{
			get
			{
				return objectValue;
			}
			set
			{
				objectValue = value;
			}
		}

		/// <summary>
		/// Name.
		/// </summary>
		public string Name
		{
			get
			{
				return objectName;
			}
			set
			{
				objectName = value;
			}
		}

		public override string ToString()
		{
			return Name;
		}
	}

	internal class Utilities
	{
		/// <summary>
		/// The unmanaged-code permission is asserted only around the Graphics.FromHdc call. The
		/// finally block reverts it even if the call throws, so the assertion never outlives this
		/// method.
		/// </summary>
		internal static Graphics GraphicsFromHdc(IntPtr hdc)
		{
			SecurityPermission perm = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
			perm.Assert();
			try
			{
				return Graphics.FromHdc( hdc );
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
		}		
		
		/// <summary>
		/// The clipboard permission is asserted before setting AllowDrop and reverted in the
		/// finally block, whether or not the setter throws.
		/// </summary>
		internal static void SetAllowDrop(System.Windows.Forms.Control Control ,bool Value)
		{
			UIPermission perm = new UIPermission( UIPermissionClipboard.AllClipboard );
			perm.Assert();
			try
			{
				Control.AllowDrop = Value;
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Wraps the Capture setter in an all-windows UI permission assert, which the finally block
		/// reverts.
		/// </summary>
		internal static void SetCapture(System.Windows.Forms.Control Control, bool Value)
		{
			UIPermission perm = new UIPermission( UIPermissionWindow.AllWindows );
			perm.Assert();
			try
			{
				Control.Capture = Value;
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
		}
		
		/// <summary>
		/// Wraps Control.Focus in an all-windows UI permission assert, which the finally block
		/// reverts; Focus's return value is discarded.
		/// </summary>
		internal static void FocusControl( System.Windows.Forms.Control Control )
		{
			UIPermission perm = new UIPermission( UIPermissionWindow.AllWindows );
			perm.Assert();
			try
			{
				Control.Focus();
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Maps this library's DayOfWeek to the System enum member of the same name; any value not
		/// listed, such as a combination of days, falls to Sunday.
		/// </summary>
		internal static System.DayOfWeek ToSystemDayOfWeek( DayOfWeek day )
		{
			DayOfWeek Day = day;			
			switch( Day )
			{
				case DayOfWeek.Sunday:
					return System.DayOfWeek.Sunday;
				case DayOfWeek.Monday:
					return System.DayOfWeek.Monday;
				case DayOfWeek.Tuesday:
					return System.DayOfWeek.Tuesday;
				case DayOfWeek.Wednesday:
					return System.DayOfWeek.Wednesday;
				case DayOfWeek.Thursday:
					return System.DayOfWeek.Thursday;
				case DayOfWeek.Friday:
					return System.DayOfWeek.Friday;
				case DayOfWeek.Saturday:
					return System.DayOfWeek.Saturday;
				default:
					return System.DayOfWeek.Sunday;
			}
		}

		/// <summary>
		/// Builds a 14x14 expand/collapse glyph that is transparent outside the button. It draws a
		/// minus sign when hasSubLevel is true and a plus sign otherwise. The caller owns the
		/// returned bitmap.
		/// </summary>
		internal static System.Drawing.Image CreateExpandButtonImage( System.Drawing.Color Color, System.Drawing.Color dropColor, System.Drawing.Color checkColor, bool hasSubLevel )
		{		
			System.Drawing.Bitmap MyBitmap = new Bitmap( 14, 14 );
			System.Drawing.Graphics MyObj = System.Drawing.Graphics.FromImage( MyBitmap );		
			
			MyObj.Clear( System.Drawing.Color.Transparent );
			
			// The button occupies pixels 1 through 11 in both directions, leaving a one-pixel
			// transparent margin on every side.
			System.Drawing.Rectangle ButtonRect = new Rectangle( 1, 1, 11, 11 );

			System.Drawing.Drawing2D.LinearGradientBrush BkGrBrush = new LinearGradientBrush( ButtonRect, System.Drawing.Color.White,  dropColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical );
			System.Drawing.Drawing2D.Blend Blend = new Blend( 3 );

			// Factor 0 at the top means pure white; it rises only to 0.1 at 30% of the height,
			// then to full dropColor at the bottom, so most of the color sits in the lower part.
			Blend.Positions = new float[] { 0, 0.3f, 1 };
			Blend.Factors = new float[] { 0, 0.1f, 1 };
			
			BkGrBrush.Blend = Blend;
			MyObj.FillRectangle( BkGrBrush, ButtonRect );
			BkGrBrush.Dispose();
			
			// Blending Color half and half with white lightens the outline color.
			System.Drawing.Pen InflatePen = new Pen( BlendColors( Color, System.Drawing.Color.White, 0.5f ) );
			DrawRectangleBorder( MyObj, InflatePen, ButtonRect );
			InflatePen.Dispose();
			
			// These highlight lines redraw the left and top edges, from 2 to 10, on top of the
			// outline. Only the corner pixels keep the outline color.
			System.Drawing.Pen SelectedPenLT = new Pen( BlendColors( checkColor, System.Drawing.Color.White, 0.75f ) );
			MyObj.DrawLine( SelectedPenLT, ButtonRect.X, ButtonRect.Y + 1, ButtonRect.X, ButtonRect.Bottom - 2 );
			MyObj.DrawLine( SelectedPenLT, ButtonRect.X + 1, ButtonRect.Y, ButtonRect.Right - 2, ButtonRect.Y );			
			SelectedPenLT.Dispose();
			
			// The shadow pen is used for the right and bottom edges and again for the sign, so it
			// is disposed only after the sign is drawn.
			System.Drawing.Pen SelectedPenRB = new Pen( BlendColors( checkColor, System.Drawing.Color.Black, 0.75f ) );
			MyObj.DrawLine( SelectedPenRB, ButtonRect.Right - 1, ButtonRect.Y + 1, ButtonRect.Right - 1, ButtonRect.Bottom - 2);
			MyObj.DrawLine( SelectedPenRB, ButtonRect.X + 1, ButtonRect.Bottom - 1, ButtonRect.Right - 2, ButtonRect.Bottom - 1 );
			
			// Shrinking (1,1,11,11) by 3 gives (4,4,5,5), and trimming one from each size gives
			// (4,4,4,4). The horizontal stroke therefore runs from x 4 to 8 at y 6, and the
			// vertical stroke from y 4 to 8 at x 6.
			ButtonRect.Inflate( -3, -3 );
			ButtonRect.Width = ButtonRect.Width - 1;
			ButtonRect.Height = ButtonRect.Height - 1;
			
			MyObj.DrawLine( SelectedPenRB, ButtonRect.X, ButtonRect.Y + ( ButtonRect.Height / 2) , ButtonRect.Right, ButtonRect.Y + ( ButtonRect.Height / 2 ) );
			if ( ! hasSubLevel )
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X + ( ButtonRect.Width / 2), ButtonRect.Y, ButtonRect.X + ( ButtonRect.Width / 2), ButtonRect.Bottom );
			SelectedPenRB.Dispose();
			
			MyObj.Dispose();
			return MyBitmap;
		}

		/// <summary>
		/// Builds the same 14x14 button as CreateExpandButtonImage but draws a two-pixel-thick
		/// chevron inside it. The chevron points up when IsLess is true and down otherwise.
		/// </summary>
		internal static System.Drawing.Image CreateChevronButtonImage( System.Drawing.Color Color, System.Drawing.Color dropColor, System.Drawing.Color checkColor, bool IsLess)
		{
			System.Drawing.Bitmap MyBitmap = new Bitmap( 14, 14 );
			System.Drawing.Graphics MyObj = System.Drawing.Graphics.FromImage( MyBitmap );		
			
			MyObj.Clear( System.Drawing.Color.Transparent );
			
			System.Drawing.Rectangle ButtonRect = new Rectangle( 1, 1, 11, 11 );
			
			System.Drawing.Drawing2D.LinearGradientBrush BkGrBrush = new LinearGradientBrush( ButtonRect, System.Drawing.Color.White, dropColor, System.Drawing.Drawing2D.LinearGradientMode.Vertical ); 
			System.Drawing.Drawing2D.Blend Blend = new Blend(3);

			Blend.Positions = new float[] { 0, 0.3f, 1 };
			Blend.Factors = new float[] { 0, 0.1f, 1 };
			
			BkGrBrush.Blend = Blend;
			MyObj.FillRectangle( BkGrBrush, ButtonRect );
			BkGrBrush.Dispose();
			
			System.Drawing.Pen InflatePen = new Pen( BlendColors( Color, System.Drawing.Color.White, 0.5f ) );
			DrawRectangleBorder( MyObj, InflatePen, ButtonRect );
			InflatePen.Dispose();
			
			System.Drawing.Pen SelectedPenLT = new Pen( BlendColors( checkColor, System.Drawing.Color.White, 0.75f ) );
			MyObj.DrawLine( SelectedPenLT, ButtonRect.X, ButtonRect.Y + 1, ButtonRect.X, ButtonRect.Bottom - 2 );
			MyObj.DrawLine( SelectedPenLT, ButtonRect.X + 1, ButtonRect.Y, ButtonRect.Right - 2, ButtonRect.Y );			
			SelectedPenLT.Dispose();
			
			System.Drawing.Pen SelectedPenRB = new Pen (BlendColors( checkColor, System.Drawing.Color.Black, 0.75f ) );
			MyObj.DrawLine( SelectedPenRB, ButtonRect.Right - 1, ButtonRect.Y + 1, ButtonRect.Right - 1, ButtonRect.Bottom - 2);
			MyObj.DrawLine( SelectedPenRB, ButtonRect.X + 1, ButtonRect.Bottom - 1, ButtonRect.Right - 2, ButtonRect.Bottom - 1 );
			
			// After this step the glyph area is (4,4,4,4), as in the expand button.
			ButtonRect.Inflate( -3, -3 );
			ButtonRect.Width = ButtonRect.Width - 1;
			ButtonRect.Height = ButtonRect.Height - 1;
			
			// Up chevron: (4,6) to (6,4) to (8,6), then the same shape one pixel lower to make the
			// stroke two pixels thick.
			if ( IsLess )
			{
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X, ButtonRect.Y + ( ButtonRect.Height / 2 ) , ButtonRect.X + ( ButtonRect.Width /2 ), ButtonRect.Y );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X + ( ButtonRect.Width / 2), ButtonRect.Y, ButtonRect.Right, ButtonRect.Y + (ButtonRect.Height / 2 ) );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X , ButtonRect.Y + 1 + ( ButtonRect.Height / 2 ) , ButtonRect.X + ( ButtonRect.Width / 2 ), ButtonRect.Y + 1 );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X + ( ButtonRect.Width / 2), ButtonRect.Y + 1, ButtonRect.Right, ButtonRect.Y + ( ButtonRect.Height / 2 ) + 1 );
			}
			else
			{
				// Moving the area down one pixel makes the down chevron run (4,5) to (6,7) to
				// (8,5), with a second copy one pixel lower at (4,6) to (6,8) to (8,6).
				ButtonRect.Y = ButtonRect.Y + 1;
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X, ButtonRect.Y, ButtonRect.X + ( ButtonRect.Width / 2 ), ButtonRect.Y + ( ButtonRect.Height / 2 ) );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X + ( ButtonRect.Width / 2 ), ButtonRect.Y + ( ButtonRect.Height / 2 ),ButtonRect.Right, ButtonRect.Y );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X , ButtonRect.Y + 1, ButtonRect.X + (ButtonRect.Width / 2 ), ButtonRect.Y + 1 + (ButtonRect.Height / 2 ) );
				MyObj.DrawLine( SelectedPenRB, ButtonRect.X + ( ButtonRect.Width / 2 ), ButtonRect.Y + ( ButtonRect.Height / 2 ) + 1, ButtonRect.Right, ButtonRect.Y + 1 );
			
			}
			
			SelectedPenRB.Dispose();
			
			MyObj.Dispose();
			return MyBitmap;
		}

		/// <summary>
		/// Loads an embedded resource bitmap named relative to the TimeLine type and turns magenta
		/// pixels transparent. Any failure, including a missing resource, returns null, so callers
		/// must check the result.
		/// </summary>
		public static System.Drawing.Bitmap LoadBitmap( string ImageName ) 
		{
			try 
			{
				System.Drawing.Bitmap TheBitmap = new Bitmap( typeof( TimeLine ), ImageName );
				TheBitmap.MakeTransparent( System.Drawing.Color.Magenta );
				return TheBitmap;
			}
			catch
			{
				return null;
			}
		}

		/// <summary>
		/// Tests a range against a set of days and a time window, and only the start date's weekday
		/// is checked. A range of one day or longer matches on the day test alone; a shorter range
		/// must also fit between StartTime and EndTime.
		/// </summary>
		public static bool RangeMatches( DateRange Range, DayOfWeek Days, System.TimeSpan StartTime, System.TimeSpan EndTime )
		{
			DayOfWeek CurrentDay = FromSystemDayOfWeek( Range.Start.DayOfWeek );
			
			// Days is combined bitwise, so a value holding several days matches if any one of them
			// is the start's weekday.
			if ( ( ( Days & CurrentDay ) != 0 ) )
			{	
				System.TimeSpan RangeEndTime;
				if ( Range.End.Subtract( Range.Start ).TotalDays < 1 )
				{
					RangeEndTime = Range.End.TimeOfDay;

					// A range ending exactly at midnight of a later date counts as ending at
					// 24:00. For example, 22:00 to the next day's 00:00 gives an end of
					// 1.00:00:00, which matches only when EndTime is at least a full day.
					if ( RangeEndTime == System.TimeSpan.Zero )
					{
						if ( Range.End.Date > Range.Start.Date )
							RangeEndTime = new System.TimeSpan( 1, 0, 0, 0 );
					}
										
					if ( Range.Start.TimeOfDay >= StartTime && RangeEndTime <= EndTime )
						return true;
				}
				else
					return true;
			}
			return false;
		}

		/// <summary>
		/// Maps System.DayOfWeek to this library's enum; Sunday is handled by the default branch.
		/// </summary>
		public static DayOfWeek FromSystemDayOfWeek( System.DayOfWeek day )
		{
			System.DayOfWeek Day = day;
			switch( Day )
			{
				case System.DayOfWeek.Monday:
					return DayOfWeek.Monday;
				case System.DayOfWeek.Tuesday:
					return DayOfWeek.Tuesday;
				case System.DayOfWeek.Wednesday:
					return DayOfWeek.Wednesday;
				case System.DayOfWeek.Thursday:
					return DayOfWeek.Thursday;
				case System.DayOfWeek.Friday:
					return DayOfWeek.Friday;
				case System.DayOfWeek.Saturday:
					return DayOfWeek.Saturday;
				default:
					return DayOfWeek.Sunday;
			}
		}

		/// <summary>
		/// Produces the same mapping as ToSystemDayOfWeek, with unlisted values also falling to
		/// Sunday.
		/// </summary>
		public static System.DayOfWeek ConvertToSystemDayOfWeek( DayOfWeek day )
		{
			DayOfWeek Day = day;
			switch( Day )
			{
				case DayOfWeek.Monday:
					return System.DayOfWeek.Monday;
				case DayOfWeek.Tuesday:
					return System.DayOfWeek.Tuesday;
				case DayOfWeek.Wednesday:
					return System.DayOfWeek.Wednesday;
				case DayOfWeek.Thursday:
					return System.DayOfWeek.Thursday;
				case DayOfWeek.Friday:
					return System.DayOfWeek.Friday;
				case DayOfWeek.Saturday:
					return System.DayOfWeek.Saturday;
				default:
					return System.DayOfWeek.Sunday;
			}
		}

		/// <summary>
		/// Draws a one-pixel outline on the outermost pixels of Rect and returns the area inside
		/// it. For example, (0,0,10,10) returns (1,1,8,8). Because Rectangle is a struct, the
		/// caller's own rectangle is left unchanged.
		/// </summary>
		public static System.Drawing.Rectangle DrawRectangleBorder( System.Drawing.Graphics MyGraph, System.Drawing.Pen MyPen,System.Drawing.Rectangle Rect )
		{
			MyGraph.DrawLine( MyPen, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top );
			MyGraph.DrawLine( MyPen, Rect.Left, Rect.Top, Rect.Right - 1, Rect.Top );
			
			MyGraph.DrawLine( MyPen, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1 );
			MyGraph.DrawLine( MyPen, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1 );

			Rect.Inflate( -1, -1 );
			return Rect;
		}

		/// <summary>
		/// Draws the chosen border style and returns the client area left inside it. A missing
		/// style or None returns Rect unchanged. Flat and the Light3D styles take one pixel per
		/// side; Raised and Sunken take two.
		/// </summary>
		public static System.Drawing.Rectangle DrawBorder( System.Drawing.Graphics MyGraph, ScrollBarStyle MyStyle, System.Drawing.Rectangle Rect, BorderStyle borderStyle )
		{
			if( MyStyle == null || borderStyle == BorderStyle.None )
				return Rect;

			System.Drawing.Pen penShadow = null;
			if( borderStyle == BorderStyle.Flat )
				return DrawRectangleBorder( MyGraph, MyStyle.FlatBorderColorPen, Rect );


			// The first pass paints the left and top edges; the second paints the bottom and right
			// edges. Swapping light and dark pens between the passes makes a border look raised or
			// sunken.
			switch( borderStyle )
			{
				case BorderStyle.Raised:
				case BorderStyle.RaisedLight3D:
					penShadow = MyStyle.ControlLightLightPen;
					break;
				case BorderStyle.SunkenLight3D:
					penShadow = MyStyle.ControlDarkPen;
					break;
				case BorderStyle.Sunken:
					penShadow = MyStyle.ControlDarkDarkPen;
					break;
			}

			MyGraph.DrawLine( penShadow, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top );
			MyGraph.DrawLine( penShadow, Rect.Left, Rect.Top, Rect.Right - 1, Rect.Top );


			switch( borderStyle )
			{
				case BorderStyle.Raised:
					penShadow = MyStyle.ControlDarkDarkPen;
					break;
				case BorderStyle.RaisedLight3D:
					penShadow = MyStyle.ControlDarkPen;
					break;
				case BorderStyle.SunkenLight3D:
					penShadow = MyStyle.ControlLightLightPen;
					break;
				case BorderStyle.Sunken:
					penShadow = MyStyle.ControlLightLightPen;
					break;
			}

			MyGraph.DrawLine( penShadow, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1 );
			MyGraph.DrawLine( penShadow, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1 );

			// Raised and Sunken add an inner ring one pixel further in, in the softer ControlLight
			// and ControlDark shades, to give a deeper bevel.
			if( borderStyle == BorderStyle.Raised || borderStyle == BorderStyle.Sunken )
			{
				Rect.Inflate( -1, -1 );

				if( borderStyle == BorderStyle.Raised )
					penShadow = MyStyle.ControlLightPen;
				else
					penShadow = MyStyle.ControlDarkPen;

				MyGraph.DrawLine( penShadow, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top );
				MyGraph.DrawLine( penShadow, Rect.Left, Rect.Top, Rect.Right - 1, Rect.Top );


				if( borderStyle == BorderStyle.Raised )
					penShadow = MyStyle.ControlDarkPen;
				else
					penShadow = MyStyle.ControlLightPen;


				MyGraph.DrawLine( penShadow, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1 );
				MyGraph.DrawLine( penShadow, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1 );
			}
			
			if( borderStyle != BorderStyle.None )
				Rect.Inflate( -1, -1 );
		
			return Rect;
		}

		public static bool IsNumeric( object Value )
		{
			try
			{
				if (Value == null)
					return false;

				System.Convert.ToDouble( Value );
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Treats both C# null and database DBNull as missing.
		/// </summary>
		public static bool IsNull( object Value )
		{
			if (Value == null)
				return true;

			if (System.Convert.IsDBNull(Value))
				return true;

			return false;
		}

		/// <summary>
		/// A null or DBNull value, or an empty string (the group rows show GroupEmptyString for it).
		/// </summary>
		public static bool IsNullOrEmpty( object Value )
		{
			return IsNull(Value) || (Value is string && ((string) Value).Length == 0);
		}
		
		/// <summary>
		/// Mixes two colors channel by channel, with Percent as the weight of Color1. For example,
		/// a red value of 100 blended with white at 0.75 gives 100*0.75 + 255*0.25 = 138.75, which
		/// rounds to 139. An empty color on either side returns the other color unchanged.
		/// </summary>
		public static System.Drawing.Color BlendColors( System.Drawing.Color Color1, System.Drawing.Color Color2, float Percent )
		{
			if ( Color1 == System.Drawing.Color.Empty )
				return Color2;
			if ( Color2 == System.Drawing.Color.Empty )
				return Color1;

			float RedByte = ( ( Color1.R ) * Percent ) + ( ( Color2.R ) * ( 1 - Percent ) );
			int Red = ( int ) System.Math.Round( RedByte , 0 );

			float GreenByte = ( ( Color1.G ) * Percent ) + ( ( Color2.G ) * ( 1 - Percent ) );
			int Green = ( int ) System.Math.Round( GreenByte , 0 );
			
			float BlueByte = ( ( Color1.B ) * Percent) + ( ( Color2.B ) * ( 1 - Percent ) );
			int Blue = ( int ) System.Math.Round( BlueByte , 0 );
			
			// Only the upper bound is clamped; the result is always fully opaque, whatever alpha
			// the inputs had.
			if ( Red > 255 )
				Red = 255;
			if ( Green > 255 )
				Green = 255;
			if ( Blue > 255 ) 
				Blue = 255;

			return System.Drawing.Color.FromArgb( Red, Green, Blue );
		}

		/// <summary>
		/// Case-insensitive substring test using current-culture upper casing; it returns false
		/// unless both arguments are strings.
		/// </summary>
		public static bool ContainsText( object value, object compValue )
		{
			if (!(value is string) || !(compValue is string))
				return false;
			value = ((string)value).ToUpper();
			compValue = ((string)compValue).ToUpper();
			if (((string)value).IndexOf((string)compValue) > -1)
				return true;
			return false;
		}

		/// <summary>
		/// Case-insensitive suffix test with the same string-only rule as ContainsText.
		/// </summary>
		public static bool EndsWithText( object value, object compValue )
		{
			if (!(value is string) || !(compValue is string))
				return false;
			value = ((string)value).ToUpper();
			compValue = ((string)compValue).ToUpper();
			return ((string)value).EndsWith((string)compValue);
		}

		/// <summary>
		/// Case-insensitive prefix test with the same string-only rule as ContainsText.
		/// </summary>
		public static bool StartsWithText( object value, object comValue )
		{
			if ( !( value is string ) || !( comValue is string ) )
				return false;
			value = ((string)value).ToUpper();
			comValue = ((string)comValue).ToUpper();
			return ((string)value).StartsWith((string)comValue);
		}
		
		/// <summary>
		/// Compares two values as dates at the chosen grouping level, so values in the same month,
		/// quarter or year compare equal. Null, DBNull and values that cannot convert to DateTime
		/// sort before real dates, and two such values compare equal.
		/// </summary>
		private static int CompareDates(object value1, object value2, GroupInterval interval)
		{
			int result = 0;
			try 
			{
				if (value1 == System.DBNull.Value)
					value1 = null;

				if (value2 == System.DBNull.Value)
					value2 = null;

				if (value1 != null && !(value1 is System.DateTime))
				{
					try
					{
						value1 = System.Convert.ToDateTime( value1 );

					}
					catch
					{
						value1 = null;
					}
				}

				if (value2 != null && !(value2 is System.DateTime))
				{
					try
					{
						value2 = System.Convert.ToDateTime( value2 );				
					}
					catch
					{
						value2 = null;
					}
				}


				if (value1 != null)
				{
					if (value2 != null)
					{
						System.DateTime val1 = (System.DateTime) value1;
						System.DateTime val2 = (System.DateTime) value2;
						
						int index1;
						int index2;
						
						switch(interval)
						{
							case GroupInterval.Date :
								val1 = val1.Date;
								val2 = val2.Date;
								result = val1.CompareTo(val2);
								break;
							case GroupInterval.Month :
								if (val1.Year > val2.Year)
									result = 1;
								else if (val1.Year < val2.Year)
									result = -1;
								else if (val1.Month > val2.Month)
									result = 1;
								else if (val1.Month < val2.Month)
									result = -1;
								else
									result = 0;
								break;
							case GroupInterval.Quarter :
								if (val1.Year > val2.Year)
									result = 1;
								else if (val1.Year < val2.Year)
									result = -1;
								else
								{
									// Maps months to quarters 1 to 4: May gives (5-1)/3+1 = 2 and
									// December gives 4.
									index1 = (val1.Month - 1) / 3 + 1;
									index2 = (val2.Month - 1) / 3 + 1;
									if (index1 > index2)
										result = 1;
									else if (index1 < index2)
										result = -1;
									else
										result = 0;
								}
								break;
							case GroupInterval.Year :
								if (val1.Year > val2.Year)
									result = 1;
								else if (val1.Year < val2.Year)
									result = -1;
								else
									result = 0;
								break;
							// Any other interval leaves the result at 0, making all dates equal.
							default :
								break;
						}
					}
					else
						result = 1;
				}
				else if (value2 != null)
				{
					result = -1;
				}
			} 
			catch
			{
			}
			return result;
		}
		
		/// <summary>
		/// Compares values with case-insensitive string ordering by calling CompareValues with
		/// ignoreCase true.
		/// </summary>
		public static int Compare(object value1, object value2, System.Collections.IComparer comparer)
		{
			return CompareValues(value1, value2, comparer, true);
		}

		/// <summary>
		/// Works like CompareValues, except that it converts value2 to value1's type when the two
		/// types differ. For example, int 5 against string "5" converts to 5 and compares equal; a
		/// failed conversion returns 1. A supplied comparer replaces all of this logic, including
		/// the null handling.
		/// </summary>
		internal static int CompareForGrouping(object value1, object value2, IComparer comparer, bool ignoreCase)
		{
			int result = 0;
			try
			{
				if (comparer == null)
				{
					if (value1 == DBNull.Value)
						value1 = null;
					if (value2 == DBNull.Value)
						value2 = null;

					if (value1 is string && value2 is string)
						result = string.Compare((string)value1,(string)value2, ignoreCase, CultureInfo.CurrentCulture);
					else if (value1 != null)
					{
						if (value2 != null)
						{
							// Objects that are not IComparable count as equal only when they are
							// the same reference; otherwise value1 is treated as greater.
							if (value1 is IComparable)
							{
								if (value2.GetType() == value1.GetType())
									result = ((IComparable) value1).CompareTo(value2);
								else
								{
									try {
										object val = Convert.ChangeType(value2, value1.GetType());
										result = ((IComparable) value1).CompareTo(val);
									} catch {
										result = 1;
									}
								}
							}
							else if (value1 == value2)
								result = 0;
							else
								result = 1;
						}
						else
							result = 1;
					}
					else if (value2 != null)
						result = -1;
				}
				else
					result = comparer.Compare(value1, value2);
			}
			catch
			{
				result = 1;
			}
			return result;
		}

		/// <summary>
		/// Returns a three-way order: two strings compare by the current culture, and null or
		/// DBNull sorts first. Otherwise value1's IComparable decides. When the types differ and
		/// CompareTo throws, the catch turns the error into 1.
		/// </summary>
		public static int CompareValues(object value1, object value2, IComparer comparer, bool ignoreCase)
		{
			int result = 0;
			try
			{
				if (comparer == null)
				{
					if (value1 == DBNull.Value)
						value1 = null;
					if (value2 == DBNull.Value)
						value2 = null;

					if (value1 is string && value2 is string)
						result = string.Compare((string)value1,(string)value2, ignoreCase, CultureInfo.CurrentCulture);
					else if (value1 != null)
					{
						if (value2 != null)
						{
							if (value1 is IComparable)
								result = ((IComparable) value1).CompareTo(value2);
							else if (value1 == value2)
								result = 0;
							else
								result = 1;
						}
						else
							result = 1;
					}
					else if (value2 != null)
						result = -1;
				}
				else
					result = comparer.Compare(value1, value2);
			}
			catch
			{
				result = 1;
			}
			return result;
		}
		
		/// <summary>
		/// Date, Month, Quarter and Year intervals compare through CompareDates. Every other
		/// interval uses a plain case-insensitive Compare. A supplied comparer overrides both.
		/// </summary>
		public static int CompareByInterval(object value1, object value2, IComparer comparer, GroupInterval interval)
		{
			int result = 0;
			try
			{
				if (comparer == null)
				{
					if (interval == GroupInterval.Date ||
						interval == GroupInterval.Month ||
						interval == GroupInterval.Quarter ||
						interval == GroupInterval.Year)
					{
						result = CompareDates(
							value1,
							value2, 
							interval);

					}
					else
					{
						result = Compare(value1, value2, (IComparer) null);
					}
				}
				else
					result = comparer.Compare(value1, value2);
			}
			catch
			{
				result = 1;
			}
			return result;
		}

		/// <summary>
		/// Creates a one-pixel pen that alternates the two colors like a checkerboard. The caller
		/// owns the returned pen and must dispose it.
		/// </summary>
		public static Pen CreateDottedPen( Color outlineColor, Color outlineBackColor )
		{		
			System.Drawing.Bitmap myImage = new System.Drawing.Bitmap( 8, 8 );
			System.Drawing.Graphics myGraph = System.Drawing.Graphics.FromImage( myImage );

			// Both colors are forced to full alpha, so the pattern is opaque even when the inputs
			// carry transparency.
			System.Drawing.Brush newBrush = new System.Drawing.SolidBrush( System.Drawing.Color.FromArgb( 255, outlineBackColor ) );
			myGraph.FillRectangle( newBrush, 0,0, 8, 8 );
			newBrush.Dispose();
			newBrush = null;

			System.Drawing.Color outlineColor2 = System.Drawing.Color.FromArgb( 255, outlineColor );
			
			// Even columns get even rows and odd columns get odd rows, so pixel (x,y) takes
			// outlineColor exactly when x+y is even.
			for ( int x = 0; x < 8; x++ )
			{
				if ( ( x % 2 ) == 0 )
				{
					for ( int y = 0; y < 8; y += 2 )
						myImage.SetPixel( x, y, outlineColor2 );
				}
				else
				{
					for ( int y = 1; y < 8; y += 2 )
						myImage.SetPixel( x, y, outlineColor2 );
				}
			}

			if ( outlineBackColor.Equals( System.Drawing.Color.Empty ) )
				myImage.MakeTransparent( outlineBackColor );
			
			// The texture brush tiles the 8x8 pattern, and the pen is built from it, so a line
			// drawn with the pen alternates colors pixel by pixel.
			newBrush = new System.Drawing.TextureBrush( myImage );
			System.Drawing.Pen selectedPen = new Pen( newBrush, 1 );

			myImage.Dispose();
			myImage = null;
			newBrush.Dispose();
			newBrush = null;

			return selectedPen;
		}

		/// <summary>
		/// Builds a short label for a TimeLine object, a collection or a collection item. Items
		/// show their index and add the key when it is not empty. Unrecognized values give an empty
		/// string.
		/// </summary>
		public static string GetObjectDisplayName(TimeLine timeLine, object value)
		{
			string returnString = "";
			if (value is TimeLine)
			{
				TimeLine timeLineControl = (TimeLine) value;

				returnString = "TimeLine";
				if (timeLineControl.Site != null)
					returnString += " - " + timeLineControl.Site.Name;
			}
			else if (value is TimeLineFieldCollection)
			{
				returnString = "Fields";
			}
			else if (value is TimeLineStoredFilterCollection)
			{
				returnString = "StoredFilters";
			}
			else if (value is TimeLineField)
			{
				TimeLineField field = (TimeLineField) value;
				returnString = "[" + field.Index + "]";
				if (field.Key.Length > 0)
					returnString += " - " + field.Key;
			}
			else if (value is TimeLineGroupHeaderTotalCollection)
			{
				returnString = "GrouHeaderTotals";
			}
			else if (value is TimeLineGroupHeaderTotal)
			{
				TimeLineGroupHeaderTotal total = (TimeLineGroupHeaderTotal) value;
				// This entry finds its position by looking itself up in its owning collection,
				// whereas the other item types read an Index property.
				returnString = "[" + total.GetCollection().IndexOf(total) + "]";
				if (total.Key.Length > 0)
					returnString += " - " + total.Key;
			}
			else if (value is TimeLineFormatConditionCollection)
			{
				returnString = "FormatConditions";
			}
			else if (value is TimeLineFormatCondition)
			{
				TimeLineFormatCondition condition = (TimeLineFormatCondition) value;
				returnString = "[" + condition.Index + "]";
				if (condition.Key.Length > 0)
					returnString += " - " + condition.Key;
			}
			else if (value is TimeLineGroupCollection)
			{
				returnString = "GroupConditions";
			}
			else if (value is TimeLineGroup)
			{
				TimeLineGroup group = (TimeLineGroup) value;
				returnString = "[" + group.Index + "]";
				// A group shows its field's key, or "Fields[n]" when the field's key is empty; a
				// group with no field shows only its own index.
				if (group.Field != null)
				{
					if (group.Field.Key.Length > 0)
						returnString += " - " + group.Field.Key;
					else
						returnString += " - Fields[" + group.Field.Index + "]";
				}
			}
			else if (value is TimeLineFormatStyle)
			{
				TimeLineFormatStyle style = (TimeLineFormatStyle) value;
				// A style owned by a different TimeLine leaves the label empty.
				if (style.owner == timeLine)
					returnString = style.Key;
			}
			return returnString;
		}

		/// <summary>
		/// Each of the four values is rounded on its own, with midpoint values going to the even
		/// number. For example, (0.5, 1.5, 10.5, 3.5) becomes (0, 2, 10, 4).
		/// </summary>
		internal static System.Drawing.Rectangle ToRectangle( System.Drawing.RectangleF rectF )
		{
			int left = (int) System.Math.Round( rectF.Left, 0 );
			int top = (int) System.Math.Round( rectF.Top, 0 );
			int width = (int) System.Math.Round( rectF.Width, 0 );
			int height = (int) System.Math.Round( rectF.Height, 0 );
			return new System.Drawing.Rectangle( left, top, width, height ); 
		}

		/// <summary>
		/// True for a missing value: null or DBNull.
		/// </summary>
		internal static bool IsNullValue( object value )
		{
			// Gives the same answer as IsNull, testing DBNull by reference instead of through
			// Convert.IsDBNull.
			return value == null || value == System.DBNull.Value;
		}
	}
}
