using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The drawing and control helpers the bar, its format styles, its theme painter and its
	/// designer call: colour blends and alpha brushes, inset borders, item and group images, the
	/// drop and focus switches of a control, and the built-in images.
	/// </summary>
	internal class PaintHelper
	{
		private PaintHelper()
		{
		}

		/// <summary>
		/// Mixes color1 by ratio with color2 by (1 - ratio); an empty colour gives the other one.
		/// </summary>
		internal static Color BlendColors(Color color1, Color color2, float ratio)
		{
			if (color1 == Color.Empty)
				return color2;
			if (color2 == Color.Empty)
				return color1;
			int r = (int)Math.Round(color1.R * ratio + color2.R * (1F - ratio));
			int g = (int)Math.Round(color1.G * ratio + color2.G * (1F - ratio));
			int b = (int)Math.Round(color1.B * ratio + color2.B * (1F - ratio));
			return Color.FromArgb(Math.Min(255, Math.Max(0, r)), Math.Min(255, Math.Max(0, g)), Math.Min(255, Math.Max(0, b)));
		}

		/// <summary>
		/// A solid brush of the colour, made see-through as the alpha mode says: Transparent
		/// draws nothing visible, UseAlpha takes alpha (0-255), Opaque and Empty draw it whole.
		/// </summary>
		internal static Brush GetBrush(Color color, int alpha, AlphaMode mode)
		{
			if (mode == AlphaMode.Transparent)
				return new SolidBrush(Color.FromArgb(0, color));
			if (mode == AlphaMode.UseAlpha && alpha >= 0 && alpha <= 255)
				return new SolidBrush(Color.FromArgb(alpha, color));
			return new SolidBrush(color);
		}

		/// <summary>
		/// Draws a one-pixel border just inside bounds and returns the area inside it.
		/// </summary>
		internal static Rectangle DrawBorder(Graphics graphics, Pen pen, Rectangle bounds)
		{
			return DrawBorder(graphics, pen, bounds, BorderFlags.All);
		}

		/// <summary>
		/// Draws the sides of a one-pixel border inside bounds that borders names and returns the
		/// area inside them.
		/// </summary>
		internal static Rectangle DrawBorder(Graphics graphics, Pen pen, Rectangle bounds, BorderFlags borders)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0)
				return bounds;
			Rectangle inner = bounds;
			if ((borders & BorderFlags.Left) != 0)
			{
				graphics.DrawLine(pen, bounds.Left, bounds.Top, bounds.Left, bounds.Bottom - 1);
				inner.X++;
				inner.Width--;
			}
			if ((borders & BorderFlags.Top) != 0)
			{
				graphics.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
				inner.Y++;
				inner.Height--;
			}
			if ((borders & BorderFlags.Right) != 0)
			{
				graphics.DrawLine(pen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
				inner.Width--;
			}
			if ((borders & BorderFlags.Bottom) != 0)
			{
				graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
				inner.Height--;
			}
			return inner;
		}

		/// <summary>
		/// Draws an item's or group's picture into bounds: its icon if it has one, else its image.
		/// </summary>
		internal static void DrawImage(Graphics graphics, Icon icon, Image image, Rectangle bounds)
		{
			if (icon != null)
				graphics.DrawIcon(icon, bounds);
			else if (image != null)
				graphics.DrawImage(image, bounds);
		}

		/// <summary>
		/// Draws an item's or group's picture into bounds: its icon, else its image, else entry
		/// imageIndex of imageList; a disabled one is drawn greyed on backColor.
		/// </summary>
		internal static void DrawImage(Graphics graphics, Icon icon, Image image, int imageIndex, ImageList imageList, bool enabled, Rectangle bounds, Color backColor)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0)
				return;
			Image picture = null;
			bool owned = false;
			if (icon != null)
			{
				if (enabled)
				{
					graphics.DrawIcon(icon, bounds);
					return;
				}
				picture = icon.ToBitmap();
				owned = true;
			}
			else if (image != null)
				picture = image;
			else if (imageList != null && imageIndex >= 0 && imageIndex < imageList.Images.Count)
			{
				picture = imageList.Images[imageIndex];
				owned = true;
			}
			if (picture == null)
				return;
			if (enabled)
				graphics.DrawImage(picture, bounds);
			else
			{
				using (Bitmap scaled = new Bitmap(picture, bounds.Size))
					ControlPaint.DrawImageDisabled(graphics, scaled, bounds.X, bounds.Y, backColor);
			}
			if (owned)
				picture.Dispose();
		}

		/// <summary>
		/// Turns drop on or off for a control (the bar while it drags one of its own items).
		/// </summary>
		internal static void SetAllowDrop(Control control, bool allowDrop)
		{
			control.AllowDrop = allowDrop;
		}

		/// <summary>
		/// Gives the control the keyboard focus where it can take it.
		/// </summary>
		internal static void SetFocus(Control control)
		{
			if (control.CanFocus)
				control.Focus();
		}

		/// <summary>
		/// A bar whose focus lay in a container control that goes away keeps no focused group.
		/// </summary>
		internal static void CleanFocusFlags(ButtonBar bar)
		{
			if (bar != null)
				bar.focusedGroup = null;
		}

		/// <summary>
		/// One of the built-in theme images, from this assembly's resources; null when the assembly
		/// does not carry it.
		/// </summary>
		internal static Image getImageVS2003(string name)
		{
			return (Image)Design.DesignHelper.LoadResource(name);
		}
	}
}
