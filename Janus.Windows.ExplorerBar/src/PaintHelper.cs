/*
 * Static drawing and value helpers shared by the explorer bar code. They cover focusing a control
 * under a temporary permission assert, reading serialized values with a fallback, null-tolerant
 * comparison, brush creation by alpha mode, color blending, and flat or 3D border painting. The
 * border overloads draw onto the caller's Graphics and return the rectangle shrunk by the border's
 * width, so callers paint content inside the returned area. DrawFormatStyle chains them: border
 * first, then a fill of the remaining interior. No state is kept between calls.
 */
using System;
using System.Drawing;
using System.Runtime.Serialization;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Collections;
using System.Globalization;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Helper class for the .NET framework.
	/// </summary>
	internal class PaintHelper
	{
		internal static void Focus(Control c)
		{
			// Setting the focus requires the UIPermission for all windows.
			UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
			// The assert covers only the Focus call; the finally block reverts it even if Focus
			// throws, so the elevated right never outlives this method.
			perm.Assert();
			try
			{
				c.Focus();
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Retrieves a value from the specified SerializationInfo as a search key.
		/// </summary>
		/// <param name="info">The info.</param>
		/// <param name="key">The key.</param>
		/// <param name="valueType">Type of the value.</param>
		/// <param name="defaultValue">The default value.</param>
		public static object GetValue(SerializationInfo info, string key, Type valueType, object defaultValue)
		{
			// Any exception from the store, such as a missing key or a value not convertible to
			// valueType, yields defaultValue, so callers cannot tell a stored value that equals
			// the default from an absent one.
			try
			{
				// Get the value from the serialization info store using the key name and the type.
				return info.GetValue(key, valueType);
			}
			catch
			{
				// If the value cannot be read, return the default value.
				return defaultValue;
			}
		}

		/// <summary>
		/// Orders two values for sorting, a negative result putting val1 first. A supplied comparer
		/// is used as is; otherwise DBNull counts as null, nulls sort before any non-null value,
		/// and other values use val1's IComparable. For example Compare(null, 5, null) gives -1 and
		/// Compare(5, DBNull.Value, null) gives 1.
		/// </summary>
		public static int Compare(object val1, object val2, IComparer comparer)
		{
			int compare = 0;
			try
			{
				if (comparer == null)
				{
					if (val1 == System.DBNull.Value)
						val1 = null;
					if (val2 == System.DBNull.Value)
						val2 = null;
					// Culture-aware comparison applies only when both sides are strings; a string
					// against a number falls through to IComparable.
					if (val1 is string && val2 is string)
						compare = System.Globalization.CultureInfo.CurrentCulture.CompareInfo.Compare((string)val1, (string)val2);
					else if (val1 != null)
					{
						// A non-null val1 that is not IComparable leaves compare at 0, so such
						// pairs count as equal.
						if (val2 != null)
						{
							// Checks implements IComparable
							if (val1 is IComparable)
								compare = ((IComparable)val1).CompareTo(val2);
						}
						else
							compare = 1;
					}
					else if (val1 == null)
					{
						// Two nulls leave compare at 0.
						if (val2 != null)
							// o1 is less
							compare = -1;
					}
					else if (val2 != null)
						// o2 is less
						compare = 1;
				}
				else
					compare = comparer.Compare(val1, val2);
			}
			catch
			{
				// Any exception from a comparer or CompareTo, such as comparing an int with a
				// string, is mapped to 1, treating val1 as greater instead of propagating.
				compare = 1;
			}
			return compare;
		}

        /// <summary>
        /// Returns a new brush the caller must dispose, or null for Transparent, so callers must
        /// check for null before filling.
        /// </summary>
        public static Brush GetBrush(Color color, int alpha, AlphaMode alphaMode)
		{
			// Empty is treated as Opaque.
			if (alphaMode == AlphaMode.Empty)
                alphaMode = AlphaMode.Opaque;
            switch (alphaMode)
            {
                case AlphaMode.Transparent : 
                    return null;
                case AlphaMode.UseAlpha : 
                    // With UseAlpha, -1 means fully opaque; so alpha 128 on red gives a
                    // half-transparent red. Values outside 0 to 255 make Color.FromArgb throw.
                    if (alpha == -1)
                        alpha = 255;
                    return new SolidBrush(Color.FromArgb(alpha, color));
                default:
                    // Opaque uses the color unchanged, keeping whatever alpha it already carries.
                    return new SolidBrush(color);
            }
        }

        /// <summary>
        /// Draws a one-pixel frame on the rectangle's outermost pixels: Right and Bottom lie just
        /// outside a Rectangle, hence the - 1 offsets. The pen stays owned by the caller.
        /// </summary>
        public static Rectangle DrawBorder(Graphics graphics, Pen pen, Rectangle rectangle)
        {
            // draw left
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Bottom - 1,
                rectangle.Left, rectangle.Top);

            // draw top line
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Top,
                rectangle.Right - 1, rectangle.Top);

            // draw bottom line
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Bottom - 1,
                rectangle.Right - 1, rectangle.Bottom - 1);

            // draw right line
            graphics.DrawLine(pen,
                rectangle.Right - 1, rectangle.Top,
                rectangle.Right - 1, rectangle.Bottom - 1);

            // Shrinks by one pixel per side, e.g. (0,0,10,10) becomes (1,1,8,8), so the caller's
            // next drawing starts just inside the frame.
            rectangle.Inflate(-1,-1);

            return rectangle;
        }

        /// <summary>
        /// Draws a border in shades derived from backColor and returns the interior. Flat draws one
        /// ring in borderColor; the Light3D styles draw one ring and Raised and Sunken two, so the
        /// result shrinks by one or two pixels per side.
        /// </summary>
        public static Rectangle DrawBorder(Graphics graphics, Color backColor, Color borderColor, Rectangle rectangle, BorderStyle borderStyle)
        {
            if (borderStyle == BorderStyle.None)
                return rectangle;

            Color dark, darkDark, light, lightLight;

            // Use the system colors if we have a control or a window
            if (backColor.Equals(SystemColors.Control) || backColor.Equals(SystemColors.Window))
            {
                // Standard control and window backgrounds take the system 3D colors, so the border
                // follows the user's color scheme.
                dark = SystemColors.ControlDark;
                darkDark = SystemColors.ControlDarkDark;
                light = SystemColors.ControlLight;
                lightLight = SystemColors.ControlLightLight;
            }
            else
            {
                // Other backgrounds blend their own shades: for a gray of 200, dark becomes 100,
                // darkDark 50, and lightLight (white at .75) 241, while light keeps 200.
                dark = PaintHelper.GetColor(Color.Black, backColor, .50f);
                darkDark = PaintHelper.GetColor(Color.Black, backColor, .75f);
                light = backColor;
                lightLight = PaintHelper.GetColor(Color.White, backColor, .75f);
            }

            // Pen used to draw the border lines.
            Pen pen = null;

            if (borderStyle == BorderStyle.Flat)
            {
                pen = new Pen(borderColor);
				// Flat delegates to the single-pen overload and disposes the pen created here.
				rectangle = DrawBorder(graphics, pen, rectangle);
				pen.Dispose();
                pen = null;
                return rectangle;
            }

            /*******************************
             * first do top and left lines *
             *******************************/


            switch (borderStyle)
            {
                // Raised styles light the top-left edges and darken the bottom-right; Sunken
                // styles swap the colors to look pressed in.
                case BorderStyle.RaisedLight3D:
                case BorderStyle.Raised:
                    pen = new Pen(lightLight);
                    break;
                case BorderStyle.SunkenLight3D:
                case BorderStyle.Sunken:
                    pen = new Pen(dark);
                    break;
            }

            // draw top and left lines
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Bottom - 1,
                rectangle.Left, rectangle.Top);
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Top,
                rectangle.Right - 1, rectangle.Top);
            // Each pen created here is disposed right after its pair of lines, so no pen outlives
            // the method.
            pen.Dispose();
            pen = null;

            /**********************************
             * Now do bottom and right lines *
             **********************************/
            switch (borderStyle)
            {
                case BorderStyle.RaisedLight3D:
                case BorderStyle.Raised:
                    pen = new Pen(dark);
                    break;
                case BorderStyle.SunkenLight3D:
                case BorderStyle.Sunken:
                    pen = new Pen(lightLight);
                    break;

            }

			// draw bottom and right lines
			graphics.DrawLine(pen,
				rectangle.Left, rectangle.Bottom - 1,
				rectangle.Right - 1, rectangle.Bottom - 1);
			graphics.DrawLine(pen,
				rectangle.Right - 1, rectangle.Top,
				rectangle.Right - 1, rectangle.Bottom - 1);
			pen.Dispose();
            pen = null;

            /**************************************************
             * Now for extras 3D inner region.
             * to the bottom right.
             * depends on border style.
             */

			if (borderStyle == BorderStyle.Raised || borderStyle == BorderStyle.Sunken)
			{
				// move in 1 pixel
				rectangle.Inflate(-1, -1);


				// Inner ring for the two-pixel styles, drawn one pixel further in with the softer
				// light and darkDark shades.
				switch (borderStyle)
				{
					case BorderStyle.Raised:
						pen = new Pen(light);
						break;
					case BorderStyle.Sunken:
						pen = new Pen(darkDark);
						break;

				}

				// draw top and left lines
				graphics.DrawLine(pen,
					rectangle.Left, rectangle.Bottom - 1,
					rectangle.Left, rectangle.Top);
				graphics.DrawLine(pen,
					rectangle.Left, rectangle.Top,
					rectangle.Right - 1, rectangle.Top);
				pen.Dispose();
				pen = null;

				/**********************************
				// Now do bottom and right lines */
				switch (borderStyle)
				{
					case BorderStyle.Raised:
						pen = new Pen(dark);
						break;
					case BorderStyle.Sunken:
						pen = new Pen(light);
						break;

				}

				// draw bottom and right lines
				graphics.DrawLine(pen,
					rectangle.Left, rectangle.Bottom - 1,
					rectangle.Right - 1, rectangle.Bottom - 1);
				graphics.DrawLine(pen,
					rectangle.Right - 1, rectangle.Top,
					rectangle.Right - 1, rectangle.Bottom - 1);
				pen.Dispose();
				pen = null;
			}

            // None already returned early, so this inset always happens; with the inner ring's
            // inset a Raised border on (0,0,10,10) returns (2,2,6,6).
            if (borderStyle != BorderStyle.None)
                rectangle.Inflate(-1, -1);

            return rectangle;
        }

        /// <summary>
        /// Same layout as the color-based overload, but pens come from the ControlStyle's scroll
        /// bar getters and are not disposed here.
        /// </summary>
        public static Rectangle DrawBorder(Graphics graphics, ControlStyle visualStyle, Rectangle rectangle, BorderStyle borderStyle)
        {
            if (borderStyle == BorderStyle.None)
                return rectangle;

            Pen pen = null;

            if (borderStyle == BorderStyle.Flat)
            {
                // Flat draws a single ring with the style's frame pen.
                rectangle = DrawBorder(graphics, visualStyle.GetScrollBarFramePen(), rectangle);
                return rectangle;
            }

            /*******************************
             * first do top and left lines *
             *******************************/
            switch (borderStyle)
            {
                case BorderStyle.RaisedLight3D:
                case BorderStyle.Raised:
                    pen = visualStyle.GetScrollBarControlLightLightPen();
                    break;
                case BorderStyle.SunkenLight3D:
                case BorderStyle.Sunken:
                    pen = visualStyle.GetScrollBarControlDarkPen();
                    break;
            }

            // draw top and left lines
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Bottom - 1,
                rectangle.Left, rectangle.Top);
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Top,
                rectangle.Right - 1, rectangle.Top);

            /**********************************
             * Now do bottom and right lines *
             **********************************/
            switch (borderStyle)
            {
                // Unlike the color-based overload, Raised and RaisedLight3D differ here: Raised
                // uses the darkDark pen for the outer bottom-right edge, RaisedLight3D the dark
                // pen.
                case BorderStyle.Raised:
                    pen = visualStyle.GetScrollBarControlDarkDarkPen();
                    break;
                case BorderStyle.RaisedLight3D:
                    pen = visualStyle.GetScrollBarControlDarkPen();
                    break;
                case BorderStyle.SunkenLight3D:
                case BorderStyle.Sunken:
                    pen = visualStyle.GetScrollBarControlLightLightPen();
                    break;

            }

            // draw bottom and right lines
            graphics.DrawLine(pen,
                rectangle.Left, rectangle.Bottom - 1,
                rectangle.Right - 1, rectangle.Bottom - 1);
            graphics.DrawLine(pen,
                rectangle.Right - 1, rectangle.Top,
                rectangle.Right - 1, rectangle.Bottom - 1);

            /**************************************************
             * Now for extras 3D inner region.
             * to the bottom right.
             * depends on border style.
             */

            if (borderStyle == BorderStyle.Raised || borderStyle == BorderStyle.Sunken)
            {
                // move in 1 pixel
                rectangle.Inflate(-1, -1);


                switch (borderStyle)
                {
                    case BorderStyle.Raised:
                        pen = visualStyle.GetScrollBarControlLightPen();
                        break;
                    case BorderStyle.Sunken:
                        pen = visualStyle.GetScrollBarControlDarkDarkPen();
                        break;

                }

                // draw top and left lines
                graphics.DrawLine(pen,
                    rectangle.Left, rectangle.Bottom - 1,
                    rectangle.Left, rectangle.Top);
                graphics.DrawLine(pen,
                    rectangle.Left, rectangle.Top,
                    rectangle.Right - 1, rectangle.Top);

                /**********************************
                // Now do bottom and right lines */
                switch (borderStyle)
                {
                    case BorderStyle.Raised:
                        pen = visualStyle.GetScrollBarControlDarkPen();
                        break;
                    case BorderStyle.Sunken:
                        pen = visualStyle.GetScrollBarControlLightPen();
                        break;

                }

                // draw bottom and right lines
                graphics.DrawLine(pen,
                    rectangle.Left, rectangle.Bottom - 1,
                    rectangle.Right - 1, rectangle.Bottom - 1);
                graphics.DrawLine(pen,
                    rectangle.Right - 1, rectangle.Top,
                    rectangle.Right - 1, rectangle.Bottom - 1);
            }

            if (borderStyle != BorderStyle.None)
                rectangle.Inflate(-1, -1);

            return rectangle;
        }

        /// <summary>
        /// Blends linearly, ratio weighting color1: GetColor(White, Black, .25f) gives 64 per
        /// channel (63.75 rounded). The result is always fully opaque, dropping both inputs' alpha.
        /// </summary>
        public static Color GetColor(Color color1, Color color2, float ratio)
		{
			// An empty color on either side returns the other color unchanged, with no blending.
			if (color1 == Color.Empty)
				return color2;
			if (color2 == Color.Empty)
				return color1;
			float R = color1.R * ratio + color2.R * (1F - ratio);
			int RR = (int)Math.Round(R, 0);
			float G = color1.G * ratio + color2.G * (1F - ratio);
			int GG = (int)Math.Round(G, 0);
			float B = color1.B * ratio + color2.B * (1F - ratio);
			int BB = (int)Math.Round(B, 0);
			// Clamps channels above 255, which a ratio above 1 can produce.
			if (RR > 255)
				RR = 255;
			if (GG > 255)
				GG = 255;
			if (BB > 255)
				BB = 255;
			return Color.FromArgb(RR, GG, BB);
		}

        /// <summary>
        /// Border first: DrawBorder returns the inset rectangle, so the fill lands inside the
        /// border instead of over it. A disabled group gets the sunken look, an enabled one the
        /// raised look, both in shades of BackColor.
        /// </summary>
        public static void DrawFormatStyle(Graphics graphics, Rectangle rectangle, bool drawBorder, ExplorerBarFormatStyle formatStyle, bool groupDisabled)
        {
            Brush backBrush = formatStyle.GetBackgroundBrush(rectangle);

            if (drawBorder)
            {
                if (groupDisabled)
                    rectangle = DrawBorder(graphics, formatStyle.BackColor, formatStyle.BackColor, rectangle, BorderStyle.SunkenLight3D);
                else
                    rectangle = DrawBorder(graphics, formatStyle.BackColor, formatStyle.BackColor, rectangle, BorderStyle.RaisedLight3D);
            }

            // With no brush or an empty BackColor nothing is filled and the existing background
            // shows through.
            if (backBrush != null && !formatStyle.BackColor.IsEmpty)
                graphics.FillRectangle(backBrush, rectangle);
        }

		/// <summary>
		/// Determines whether the specified value is considered a null reference.
		/// </summary>
		/// <param name="value">The value to check.</param>
		/// <returns><c>True</c> if the specified value is considered a null reference; otherwise, <c>False</c>.</returns>
		public static bool IsNull(object value)
		{
			// Treats both a null reference and DBNull.Value as null, matching how Compare handles
			// DBNull.
			if (value == null)
				return true;
			if (System.Convert.IsDBNull(value))
				return true;
			return false;
		}
	}
}
