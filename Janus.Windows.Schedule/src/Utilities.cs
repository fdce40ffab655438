/*
 * Collects stateless static helpers for the schedule control; no fields are shared between calls.
 * One group wraps Control and Graphics calls in a UIPermission assert that a finally block always
 * reverts, even when the wrapped call throws. Another does weekday math on ScheduleDayOfWeek
 * flags: the two conversion switches feed FirstAllowedDayOfWeek, which feeds the next and previous
 * day searches, which in turn feed IsBeforeNextWeek and the week grouping in GetOccurrenceInMonth.
 * The drawing helpers paint borders, shadow edges and images, and the border and fill helpers
 * return a rectangle. The rest builds designer labels, compares values with null and DBNull
 * handling, matches text without regard to case and blends colors.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.Schedule
{
    internal class Utilities
    {
        internal static Graphics GraphicsFromHdc(IntPtr hdc)
        {
            // The assert covers only the FromHdc call; RevertAssert in the finally block keeps it
            // from outliving this method.
            UIPermission uiPermission = new UIPermission(UIPermissionWindow.AllWindows);
            uiPermission.Assert();
            try
            {
                return Graphics.FromHdc(hdc);
            }
            finally
            {
                UIPermission.RevertAssert();
            }
        }

        internal static void SetAllowDrop(Control control, bool allowDrop)
        {
            // This wrapper asserts clipboard permission, not the window permission used by the
            // other wrappers.
            UIPermission uiPermission = new UIPermission(UIPermissionClipboard.AllClipboard);
            uiPermission.Assert();
            try
            {
                control.AllowDrop = allowDrop;
            }
            finally
            {
                UIPermission.RevertAssert();
            }
        }

        internal static void SetCapture(Control control, bool capture)
        {
            UIPermission uiPermission = new UIPermission(UIPermissionWindow.AllWindows);
            uiPermission.Assert();
            try
            {
                control.Capture = capture;
            }
            finally
            {
                UIPermission.RevertAssert();
            }
        }

        internal static void SetFocus(Control control)
        {
            UIPermission uiPermission = new UIPermission(UIPermissionWindow.AllWindows);
            uiPermission.Assert();
            try
            {
                control.Focus();
            }
            finally
            {
                UIPermission.RevertAssert();
            }
        }

        internal static Control GetParent(Control control)
        {
            UIPermission uiPermission = new UIPermission(UIPermissionWindow.AllWindows);
            uiPermission.Assert();
            try
            {
                return control.Parent;
            }
            finally
            {
                UIPermission.RevertAssert();
            }
        }

        public static Bitmap LoadBitmap(string resourceName)
        {
            try
            {
                // Any failure, from the resource lookup or from MakeTransparent, lands in the
                // catch and yields null, so callers must handle a missing bitmap.
                Bitmap bitmap = ScheduleResources.Bitmap(typeof(Schedule), resourceName);
                // Magenta pixels become transparent; the resource bitmaps are expected to use
                // magenta as their background key.
                bitmap.MakeTransparent(Color.Magenta);
                return bitmap;
            }
            catch
            {
                return (Bitmap)null;
            }
        }

        public static DateTime NextAllowedDay(DateTime date, ScheduleDayOfWeek daysOfWeek, DateTime referenceDate)
        {
            // The target weekday comes from referenceDate, not from date. For example, a Wednesday
            // reference with Monday|Friday flags scans Wed, Thu, Fri and picks Friday; a Monday
            // date then returns date plus 4 days. With no flags set the target is Sunday.
            DayOfWeek dayOfWeek1 = FirstAllowedDayOfWeek(daysOfWeek, (int)referenceDate.DayOfWeek);
            DateTime dateTime = date;
            // Offsets 0 through 7 are checked, a full week plus one day, so every weekday is
            // reached; date itself is returned when it already falls on the target.
            for (int index = 0; index < 8; ++index)
            {
                dateTime = date.AddDays((double)index);
                DayOfWeek dayOfWeek2 = dateTime.DayOfWeek;
                if (dayOfWeek1 == dayOfWeek2)
                    return dateTime;
            }
            return date;
        }

        internal static DayOfWeek ToDayOfWeek(ScheduleDayOfWeek day)
        {
            switch (day)
            {
                case ScheduleDayOfWeek.Sunday:
                    return DayOfWeek.Sunday;
                case ScheduleDayOfWeek.Monday:
                    return DayOfWeek.Monday;
                case ScheduleDayOfWeek.Tuesday:
                    return DayOfWeek.Tuesday;
                case ScheduleDayOfWeek.Wednesday:
                    return DayOfWeek.Wednesday;
                case ScheduleDayOfWeek.Thursday:
                    return DayOfWeek.Thursday;
                case ScheduleDayOfWeek.Friday:
                    return DayOfWeek.Friday;
                case ScheduleDayOfWeek.Saturday:
                    return DayOfWeek.Saturday;
                // Zero or combined flag values do not match a single case and map to Sunday.
                default:
                    return DayOfWeek.Sunday;
            }
        }

        internal static DayOfWeek FirstAllowedDayOfWeek(ScheduleDayOfWeek daysOfWeek, int startDay)
        {
            // Searches forward from startDay to Saturday and then wraps from Sunday up to startDay
            // minus one, so the result is the nearest allowed weekday at or after startDay. A
            // startDay of 7 or more skips the first loop and scans the whole week from Sunday.
            for (int index = startDay; index < 7; ++index)
            {
                DayOfWeek dayOfWeek = (DayOfWeek)index;
                ScheduleDayOfWeek scheduleDayOfWeek = Utilities.ToScheduleDayOfWeek(dayOfWeek);
                if ((daysOfWeek & scheduleDayOfWeek) != 0)
                    return dayOfWeek;
            }
            for (int index = 0; index < startDay; ++index)
            {
                DayOfWeek dayOfWeek = (DayOfWeek)index;
                ScheduleDayOfWeek scheduleDayOfWeek = Utilities.ToScheduleDayOfWeek(dayOfWeek);
                if ((daysOfWeek & scheduleDayOfWeek) != 0)
                    return dayOfWeek;
            }
            // Sunday is returned both when Sunday is allowed and when no flag is set; callers
            // cannot tell the two cases apart.
            return DayOfWeek.Sunday;
        }

        public static DateTime PreviousAllowedDay(DateTime date, ScheduleDayOfWeek daysOfWeek)
        {
            // The target is the first allowed weekday at or after date's weekday, then the walk
            // goes backward. With Monday|Friday flags and a Wednesday date the target is Friday,
            // so the result is five days earlier, the previous Friday, not the Monday of that
            // week. An allowed weekday on date returns date itself.
            DayOfWeek dayOfWeek1 = FirstAllowedDayOfWeek(daysOfWeek, (int)date.DayOfWeek);
            DateTime dateTime = date;
            for (int index = 0; index < 8; ++index)
            {
                dateTime = date.AddDays((double)-index);
                DayOfWeek dayOfWeek2 = dateTime.DayOfWeek;
                if (dayOfWeek1 == dayOfWeek2)
                    return dateTime;
            }
            return date;
        }

        internal static bool IsBeforeNextWeek(DateTime weekDate, DateTime date, ScheduleDayOfWeek daysOfWeek)
        {
            // weekDays names the day the week starts on. With Sunday only and a Wednesday
            // weekDate, the previous Sunday is three days back, and the next week starts seven
            // days after it; any date earlier than that Sunday counts as the same week.
            DateTime nextWeekStart = Utilities.PreviousAllowedDay(weekDate, daysOfWeek).AddDays(7.0);
            DateTime day = date.Date;
            return nextWeekStart.Date > day;
        }

        /// <summary>
        /// Finds the date in the month of date that is the given occurrence of a day in daysOfWeek.
        /// Days that fall in the same week as the last counted day, per IsBeforeNextWeek(weekDate,
        /// date, weekDays), share one count, so several flagged days in one week count once.
        /// </summary>
        internal static DateTime GetOccurrenceInMonth(DateTime date, ScheduleDayOfWeek daysOfWeek, OccurrenceInMonth occurrence, ScheduleDayOfWeek weekDays)
        {
            // Only the year and month of date are read; the parameter is then reused as the loop's
            // current day.
            int count = 0;
            DateTime firstOfMonth = new DateTime(date.Year, date.Month, 1);
            int daysInMonth = DateTime.DaysInMonth(date.Year, date.Month);
            DateTime lastMatch = DateTime.MinValue;
            ScheduleDayOfWeek scheduleDayOfWeek = ScheduleDayOfWeek.Sunday | ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday | ScheduleDayOfWeek.Saturday;
            // When every weekday is flagged, the last occurrence is simply the last day of the
            // month, daysInMonth minus 1 days after the first.
            if (occurrence == OccurrenceInMonth.Last && daysOfWeek == scheduleDayOfWeek)
                return firstOfMonth.AddDays((double)(daysInMonth - 1));
            DateTime lastCounted = DateTime.MinValue;
            for (int days = 0; days < daysInMonth; ++days)
            {
                date = firstOfMonth.AddDays((double)days);
                if ((Utilities.ToScheduleDayOfWeek(date.DayOfWeek) & daysOfWeek) != 0)
                {
                    // A matching day starts a new count only if it is the first match or falls on
                    // or after the week that follows lastCounted. For example, with Monday|Tuesday
                    // flags, Sunday-start weeks and a month starting on Monday, days 1 and 2 share
                    // count 1 and days 8 and 9 share count 2.
                    if (lastCounted == DateTime.MinValue || !Utilities.IsBeforeNextWeek(lastCounted, date, weekDays))
                    {
                        ++count;
                        lastCounted = date;
                    }
                    // occurrence is compared with count by its numeric value. For any occurrence
                    // other than Last, the first matching day of that counted group is returned
                    // immediately.
                    if (count == (int)occurrence)
                    {
                        if (occurrence != OccurrenceInMonth.Last)
                            return date;
                        // For Last, lastMatch keeps moving to each later matching day while count
                        // equals 4 or the numeric value of Last, so it ends on the latest match in
                        // those groups.
                        lastMatch = date;
                    }
                    else if (count == 4 && occurrence == OccurrenceInMonth.Last)
                        lastMatch = date;
                }
            }
            if (occurrence == OccurrenceInMonth.Last && lastMatch != DateTime.MinValue)
                return lastMatch;
            // After the loop, date holds the last day of the month, so that is what is returned
            // when the requested occurrence is never reached or no day matches.
            return date;
        }

        internal static OccurrenceInMonth CountOccurrenceInMonth(DateTime date, ScheduleDayOfWeek daysOfWeek)
        {
            int count = 0;
            DateTime firstOfMonth = new DateTime(date.Year, date.Month, 1);
            int daysInMonth = DateTime.DaysInMonth(date.Year, date.Month);
            // Unlike GetOccurrenceInMonth, each matching day counts separately, with no week
            // grouping. For example, with Monday flags in a month whose Mondays fall on the 1st,
            // 8th and 15th, a date on the 15th gives a count of 3, cast to OccurrenceInMonth by
            // value.
            for (int days = 0; days <= daysInMonth; ++days)
            {
                DateTime day = firstOfMonth.AddDays((double)days);
                if ((Utilities.ToScheduleDayOfWeek(day.DayOfWeek) & daysOfWeek) != 0)
                {
                    ++count;
                    // The loop stops only on a matching day equal to date, so the count is date's
                    // position among matching days only when date's own weekday is flagged.
                    if (day == date.Date)
                        break;
                }
            }
            return (OccurrenceInMonth)count;
        }

        internal static ScheduleDayOfWeek ToScheduleDayOfWeek(DayOfWeek dayOfWeek)
        {
            switch (dayOfWeek)
            {
                case DayOfWeek.Monday:
                    return ScheduleDayOfWeek.Monday;
                case DayOfWeek.Tuesday:
                    return ScheduleDayOfWeek.Tuesday;
                case DayOfWeek.Wednesday:
                    return ScheduleDayOfWeek.Wednesday;
                case DayOfWeek.Thursday:
                    return ScheduleDayOfWeek.Thursday;
                case DayOfWeek.Friday:
                    return ScheduleDayOfWeek.Friday;
                case DayOfWeek.Saturday:
                    return ScheduleDayOfWeek.Saturday;
                // Sunday and any value outside the defined weekdays both map to Sunday.
                default:
                    return ScheduleDayOfWeek.Sunday;
            }
        }

        /// <summary>
        /// Determine whether the date range occurs within the specified
        /// workTimeStart and workTimeEnd occurance in the specified
        /// daysOfWeek occurrence.
        /// Used for determining whether a appointment is within work hours.
        /// </summary>
        public static bool IsWithinWorkHours(DateRange dateRange, ScheduleDayOfWeek daysOfWeek, TimeSpan workTimeStart, TimeSpan workTimeEnd)
        {
            // Only the start's weekday is checked; an end on an unflagged day does not affect the
            // result.
            ScheduleDayOfWeek scheduleDayOfWeek = Utilities.ToScheduleDayOfWeek(dateRange.Start.DayOfWeek);
            if ((daysOfWeek & scheduleDayOfWeek) != 0)
            {
                // A range of a full day or more on an allowed start day counts as within work
                // hours, whatever its times.
                if (dateRange.End.Subtract(dateRange.Start).TotalDays < 1.0)
                {
                    // A short range whose end time of day is earlier than its start time, such as
                    // 22:00 to 02:00, crosses midnight and is rejected.
                    if (dateRange.End.TimeOfDay < dateRange.Start.TimeOfDay)
                        return false;
                    // Both ends must lie inside the work window; for example 09:00 to 17:00 fits
                    // an 08:00 to 18:00 window.
                    if (dateRange.Start.TimeOfDay >= workTimeStart && dateRange.End.TimeOfDay <= workTimeEnd)
                        return true;
                }
                else
                    return true;
            }
            return false;
        }

        public static void DrawShadowCorner(Graphics graphics, Point location, int startAlpha, int alphaStep, Color color, int alphaFade)
        {
            Size size = new Size(6, 6);
            if (size.Width <= 0 || size.Height <= 0)
                return;
            // Draws five 4-pixel horizontal lines, one per row going down. Each fades from alpha
            // to alpha minus alphaFade, left to right, across a 6x6 gradient box. With startAlpha
            // 60, alphaStep -10 and alphaFade 30, the rows run 60 to 30, 50 to 20, 40 to 10, 30 to
            // 0 and 20 to 0.
            for (int index = 0; index < 5; ++index)
            {
                int alpha = startAlpha + alphaStep * index;
                int fadedAlpha = alpha - alphaFade;
                // Alphas are floored at 0 but not capped, so startAlpha plus 4 times alphaStep
                // must stay at most 255, or Color.FromArgb throws.
                if (alpha < 0)
                    alpha = 0;
                if (fadedAlpha < 0)
                    fadedAlpha = 0;
                Color color1 = Color.FromArgb(alpha, color);
                Color color2 = Color.FromArgb(fadedAlpha, color);
                Rectangle rect = new Rectangle(location, size);
                LinearGradientBrush linearGradientBrush = new LinearGradientBrush(rect, color1, color2, 0.0f);
                Pen pen = new Pen((Brush)linearGradientBrush);
                Point point = location;
                point.X += 4;
                graphics.DrawLine(pen, location, point);
                // The pen and brush are created and disposed on every row, so no GDI+ objects
                // outlive the call.
                pen.Dispose();
                pen = null;
                ((Brush)linearGradientBrush).Dispose();
                linearGradientBrush = null;
                location.Offset(0, 1);
            }
        }

        public static Rectangle DrawBorder(Graphics graphics, Pen pen, Rectangle bounds)
        {
            // Lines are drawn on the inner edge (Right minus 1, Bottom minus 1) because a
            // rectangle's Right and Bottom lie one pixel outside it.
            graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
            graphics.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
            graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
            graphics.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
            // The returned rectangle is the area inside the frame. For example, bounds (0,0,10,10)
            // draw at x 0 and 9 and y 0 and 9, and (1,1,8,8) is returned.
            bounds.Inflate(-1, -1);
            return bounds;
        }

        public static Rectangle DrawBorder(Graphics graphics, ScrollBarStyle style, Rectangle bounds, BorderStyle borderStyle)
        {
            // A null style or None draws nothing and returns bounds unchanged.
            if (style == null || borderStyle == BorderStyle.None)
                return bounds;
            Pen pen = (Pen)null;
            if (borderStyle == BorderStyle.Flat)
                return Utilities.DrawBorder(graphics, style.GetControlDarkPen(), bounds);
            // The top and left edges use the first pen and the bottom and right edges the second.
            // Raised styles are light at the top left and dark at the bottom right; sunken styles
            // are the reverse.
            switch (borderStyle)
            {
                case BorderStyle.RaisedLight3D:
                case BorderStyle.Raised:
                    pen = style.GetControlLightPen();
                    break;
                case BorderStyle.SunkenLight3D:
                    pen = style.GetControlDarkPen();
                    break;
                case BorderStyle.Sunken:
                    pen = style.GetControlDarkDarkPen();
                    break;
            }
            graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
            graphics.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
            switch (borderStyle)
            {
                case BorderStyle.Raised:
                    pen = style.GetControlDarkDarkPen();
                    break;
                case BorderStyle.RaisedLight3D:
                    pen = style.GetControlDarkPen();
                    break;
                case BorderStyle.SunkenLight3D:
                    pen = style.GetControlLightPen();
                    break;
                case BorderStyle.Sunken:
                    pen = style.GetControlLightPen();
                    break;
            }
            graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
            graphics.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
            // Raised and Sunken add a second, inner ring one pixel further in, so they shrink the
            // result by two pixels per side, while the Light3D styles shrink it by one.
            if (borderStyle == BorderStyle.Raised || borderStyle == BorderStyle.Sunken)
            {
                bounds.Inflate(-1, -1);
                pen = borderStyle != BorderStyle.Raised ? style.GetControlDarkPen() : style.GetLightLightPen();
                graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
                graphics.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
                pen = borderStyle != BorderStyle.Raised ? style.GetLightLightPen() : style.GetControlDarkPen();
                graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                graphics.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
            }
            if (borderStyle != BorderStyle.None)
                bounds.Inflate(-1, -1);
            return bounds;
        }

        public static void DrawImageTiled(Graphics graphics, Image image, Rectangle bounds, Rectangle clipRectangle)
        {
            int x1 = bounds.X;
            // Tiles start at the top left of bounds and are drawn at full size, so the last row
            // and column can overhang bounds unless the Graphics clip cuts them. The image needs a
            // positive width and height, or the loops never advance.
            for (int y = bounds.Y; y < bounds.Bottom; y += image.Height)
            {
                for (int x2 = x1; x2 < bounds.Right; x2 += image.Width)
                {
                    Rectangle rectangle = new Rectangle(x2, y, image.Width, image.Height);
                    graphics.DrawImage(image, rectangle, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
                }
            }
        }

        public static void DrawImageCentered(Graphics graphics, Image image, Rectangle bounds, Rectangle clipRectangle)
        {
            // Integer division centers the image, rounding down. For example, a 30-pixel image in
            // 100-pixel bounds starts 35 pixels in. An image larger than bounds gets a negative
            // offset and overhangs equally on both sides.
            int x = bounds.X + (bounds.Width - image.Width) / 2;
            int y = bounds.Y + (bounds.Height - image.Height) / 2;
            Rectangle rectangle = new Rectangle(x, y, image.Width, image.Height);
            graphics.DrawImage(image, rectangle, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
        }

        public static void DrawImageStretched(Graphics graphics, Image image, Rectangle bounds, Rectangle clipRectangle)
        {
            // The whole image is scaled to bounds with no regard for its aspect ratio.
            graphics.DrawImage(image, bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
        }

        public static string GetDesignerName(Schedule ownerSchedule, object component)
        {
            // The label starts from this value and is kept as it is for components that match none
            // of the branches below.
            string str = global::b.a("");
            if (component is Schedule)
            {
                Schedule schedule = (Schedule)component;
                str = global::b.a("ᒼᓌᓑᓎᓍᓞᓕᓎᒉᒬᓘᓗᓝᓛᓘᓕ");
                if (((Component)schedule).Site != null)
                    str = str + global::b.a("ᒉᒑ") + ((Component)schedule).Site.Name + global::b.a("ᒒ");
            }
            else if (component is ScheduleFieldCollection)
                str = global::b.a("ᒯᓒᓎᓕᓍᓜ");
            else if (component is ScheduleAppointmentOwnerCollection)
                str = global::b.a("ᒸᓠᓗᓎᓛᓜ");
            else if (component is ScheduleStoredFilterCollection)
                str = global::b.a("ᒼᓝᓘᓛᓎᓍᒯᓒᓕᓝᓎᓛᓜ");
            else if (component is ScheduleField)
            {
                ScheduleField scheduleField = (ScheduleField)component;
                // Indexed items get a label built around their Index, plus their Key only when the
                // Key is non-empty.
                str = global::b.a("ᓄ") + (object)scheduleField.Index + global::b.a("ᓆ");
                if (scheduleField.Key.Length > 0)
                    str = str + global::b.a("ᒉᒖᒉᒐ") + scheduleField.Key + global::b.a("ᒐ");
            }
            else if (component is ScheduleAppointmentOwner)
            {
                ScheduleAppointmentOwner appointmentOwner = (ScheduleAppointmentOwner)component;
                str = global::b.a("ᓄ") + (object)appointmentOwner.Index + global::b.a("ᓆ");
                if (appointmentOwner.Key.Length > 0)
                    str = str + global::b.a("ᒉᒖᒉᒐ") + appointmentOwner.Key + global::b.a("ᒐ");
            }
            else if (component is ScheduleFormatConditionCollection)
                str = global::b.a("ᒯᓘᓛᓖᓊᓝᒬᓘᓗᓍᓒᓝᓒᓘᓗᓜ");
            else if (component is ScheduleFormatCondition)
            {
                ScheduleFormatCondition formatCondition = (ScheduleFormatCondition)component;
                str = global::b.a("ᓄ") + (object)formatCondition.Index + global::b.a("ᓆ");
                if (formatCondition.Key.Length > 0)
                    str = str + global::b.a("ᒉᒖᒉᒐ") + formatCondition.Key + global::b.a("ᒐ");
            }
            else if (component is ScheduleFormatStyle)
            {
                ScheduleFormatStyle scheduleFormatStyle = (ScheduleFormatStyle)component;
                // A format style is labeled with its Key only when it belongs to ownerSchedule;
                // otherwise the starting label is kept.
                if (scheduleFormatStyle.Schedule == ownerSchedule)
                    str = scheduleFormatStyle.Key;
            }
            return str;
        }

        public static bool IsNull(object value)
        {
            // DBNull is treated the same as a null reference.
            if (value == null || Convert.IsDBNull(value))
                return true;
            return false;
        }

        public static int Compare(object value1, object value2, IComparer comparer)
        {
            // Strings compare case-insensitively by default.
            return Utilities.Compare(value1, value2, comparer, true);
        }

        /// <summary>
        /// Compares two values.
        /// </summary>
        /// <returns>  -1: value1 is less than value2,
        ///             0: value1 is equal to value2,
        ///             1: value1 is greater than value2.</returns>
        public static int Compare(object value1, object value2, IComparer comparer, bool ignoreCase)
        {
            int result = 0;
            try
            {
                // A supplied comparer takes precedence and receives the raw values, including
                // DBNull.
                if (comparer == null)
                {
                    if (value1 == DBNull.Value)
                        value1 = null;
                    if (value2 == DBNull.Value)
                        value2 = null;
                    if (value1 is string && value2 is string)
                    {
                        // Two strings use a culture-aware comparison under the current culture.
                        result = string.Compare((string)value1, (string)value2, ignoreCase, System.Globalization.CultureInfo.CurrentCulture);
                    }
                    else if (value1 != null)
                    {
                        if (value2 != null)
                        {
                            if (value1 is IComparable)
                                result = ((IComparable)value1).CompareTo(value2);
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
                // Any exception gives 1. For example, comparing the integer 5 with the string "5"
                // makes Int32.CompareTo throw ArgumentException, so the result is 1.
                result = 1;
            }
            return result;
        }

        public static bool ContainsText(object text, object value)
        {
            if (!(text is string) || !(value is string))
                return false;
            // Both strings are uppercased under the current culture before matching. For example,
            // "Budget Review" contains "view", since "BUDGET REVIEW" holds "VIEW". An empty value
            // matches any string.
            text = ((string)text).ToUpper();
            value = ((string)value).ToUpper();
            if (((string)text).IndexOf((string)value) > -1)
                return true;
            return false;
        }

        public static bool EndsWithText(object text, object value)
        {
            if (!(text is string) || !(value is string))
                return false;
            // The same uppercase rule as ContainsText applies; a non-string argument gives false,
            // and an empty value gives true.
            text = ((string)text).ToUpper();
            value = ((string)value).ToUpper();
            return ((string)text).EndsWith((string)value);
        }

        public static bool StartsWithText(object text, object value)
        {
            if (!(text is string) || !(value is string))
                return false;
            // The same uppercase rule as ContainsText applies; a non-string argument gives false,
            // and an empty value gives true.
            text = ((string)text).ToUpper();
            value = ((string)value).ToUpper();
            return ((string)text).StartsWith((string)value);
        }

        /// <summary>Fills a rectangle and gives it back, as the border helpers give theirs.</summary>
        internal static Rectangle FillRectangle(Graphics graphics, Brush brush, Rectangle bounds)
        {
            graphics.FillRectangle(brush, bounds);
            return bounds;
        }

        /// <summary>
        /// Blends two colors using the specified alpha blending.
        /// </summary>
        public static Color BlendColors(Color color1, Color color2, float alpha)
        {
            // Color.Empty on either side returns the other color unchanged, alpha included.
            if (color1 == Color.Empty)
                return color2;
            if (color2 == Color.Empty)
                return color1;
            // alpha weights color1 and 1 minus alpha weights color2. For example, pure red and
            // pure blue at 0.25 give 63.75 and 191.25, rounded to (64, 0, 191). Math.Round rounds
            // midpoints to even, so 128.5 becomes 128.
            int red = (int)Math.Round((double)((float)color1.R * alpha + (float)color2.R * (1f - alpha)), 0);
            int green = (int)Math.Round((double)((float)color1.G * alpha + (float)color2.G * (1f - alpha)), 0);
            int blue = (int)Math.Round((double)((float)color1.B * alpha + (float)color2.B * (1f - alpha)), 0);
            // Only the upper bound is clamped; an alpha outside 0 to 1 can make a channel
            // negative, which Color.FromArgb rejects.
            if (red > (int)byte.MaxValue)
                red = (int)byte.MaxValue;
            if (green > (int)byte.MaxValue)
                green = (int)byte.MaxValue;
            if (blue > (int)byte.MaxValue)
                blue = (int)byte.MaxValue;
            // The result is fully opaque; the source colors' alpha values are dropped.
            return Color.FromArgb(red, green, blue);
        }
    }
}
