/*
 * Declares the Win32 theme, window and GDI entry points the painters and the drag image call, plus
 * a RECT class to pass rectangles to them. The class-level attribute skips the runtime's
 * unmanaged-code stack walk on each call, so callers here assert that permission only around
 * Graphics.ReleaseHdc.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Security;

namespace Janus.Windows.ButtonBar.Internal
{
	/// <summary>
	/// The window, device-context and theme calls that ThemePainter, TooltipThemePainter and DragImage
	/// make.
	/// </summary>
	[SuppressUnmanagedCodeSecurity()]
	internal class NativeMethods
	{
		/// <summary>
		/// A native RECT (left, top, right, bottom), passed to the theme API by reference.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal class RECT
		{
			/// <summary>
			/// These are edges, not a size: a Rectangle at x 5 with width 10 becomes left 5, right
			/// 15.
			/// </summary>
			internal int left;
			internal int top;
			internal int right;
			internal int bottom;

			internal RECT(int left, int top, int right, int bottom)
			{
				this.left = left;
				this.top = top;
				this.right = right;
				this.bottom = bottom;
			}

			internal static RECT FromRectangle(Rectangle r)
			{
				return new RECT(r.Left, r.Top, r.Right, r.Bottom);
			}

			internal static RECT FromRectangle(RectangleF r)
			{
				// The int casts truncate toward zero, so a right edge of 12.7 becomes 12 and a
				// left edge of -0.5 becomes 0.
				return new RECT((int)r.Left, (int)r.Top, (int)r.Right, (int)r.Bottom);
			}
		}

		/// <summary>
		/// ExactSpelling binds this exact export name, and CharSet.Unicode marshals classList as a
		/// UTF-16 string.
		/// </summary>
		[DllImport("uxtheme.dll", EntryPoint = "OpenThemeData", ExactSpelling = true, CharSet = CharSet.Unicode)]
		internal static extern IntPtr OpenThemeData(IntPtr hWnd, string classList);

		[DllImport("uxtheme.dll", EntryPoint = "CloseThemeData")]
		internal static extern IntPtr CloseThemeData(ref IntPtr hTheme);

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeSysColor")]
		internal static extern int GetThemeSysColor(IntPtr hTheme, int colorId);

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeColor")]
		internal static extern IntPtr GetThemeColor(IntPtr hTheme, int partId, int stateId, int propId, ref int color);

		/// <summary>
		/// RECT is a class, so it reaches the native call by pointer without ref; DrawScrollBarPart
		/// passes the same RECT as both bounds and clip.
		/// </summary>
		[DllImport("uxtheme.dll", EntryPoint = "DrawThemeBackground")]
		internal static extern IntPtr DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int partId, int stateId, RECT rect, RECT clipRect);

		[DllImport("uxtheme.dll", EntryPoint = "IsThemeActive")]
		internal static extern bool IsThemeActive();

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeAppProperties")]
		internal static extern int GetThemeAppProperties();

		[DllImport("user32.dll", EntryPoint = "GetDesktopWindow")]
		internal static extern IntPtr GetDesktopWindow();

		/// <summary>
		/// Each GetDC is matched by a ReleaseDC on the same window; DragImage makes that call in a
		/// finally block.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "GetDC")]
		internal static extern IntPtr GetDC(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "ReleaseDC")]
		internal static extern int ReleaseDC(IntPtr hWnd, IntPtr hdc);

		[DllImport("gdi32.dll", EntryPoint = "BitBlt")]
		internal static extern bool BitBlt(IntPtr hdcDest, int xDest, int yDest, int width, int height, IntPtr hdcSrc, int xSrc, int ySrc, int rop);

		/// <summary>
		/// A region from CreateRectRgn is a GDI object and is freed with DeleteObject.
		/// </summary>
		[DllImport("gdi32.dll", EntryPoint = "CreateRectRgn")]
		internal static extern IntPtr CreateRectRgn(int left, int top, int right, int bottom);

		[DllImport("gdi32.dll", EntryPoint = "DeleteObject")]
		internal static extern bool DeleteObject(IntPtr hObject);

		[DllImport("gdi32.dll", EntryPoint = "SelectClipRgn")]
		internal static extern int SelectClipRgn(IntPtr hdc, IntPtr hRgn);
	}
}
