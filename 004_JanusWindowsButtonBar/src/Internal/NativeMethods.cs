using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Security;

namespace Janus.Windows.ButtonBar.Internal
{
	/// <summary>
	/// The window, device-context and theme calls that ThemePainter, TooltipThemePainter and DragImage
	/// make, under the short names they call them by.
	/// </summary>
	[SuppressUnmanagedCodeSecurity()]
	internal class NativeMethods
	{
		/// <summary>
		/// A native RECT (left, top, right, bottom), passed to the theme API by reference.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal class ac
		{
			internal int py;
			internal int b;
			internal int c;
			internal int d;

			internal ac(int left, int top, int right, int bottom)
			{
				py = left;
				b = top;
				c = right;
				d = bottom;
			}

			internal static ac a(Rectangle r)
			{
				return new ac(r.Left, r.Top, r.Right, r.Bottom);
			}

			internal static ac a(RectangleF r)
			{
				return new ac((int)r.Left, (int)r.Top, (int)r.Right, (int)r.Bottom);
			}
		}

		[DllImport("uxtheme.dll", EntryPoint = "OpenThemeData", ExactSpelling = true, CharSet = CharSet.Unicode)]
		internal static extern IntPtr a(IntPtr hWnd, string classList);

		[DllImport("uxtheme.dll", EntryPoint = "CloseThemeData")]
		internal static extern IntPtr a(ref IntPtr hTheme);

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeSysColor")]
		internal static extern int a(IntPtr hTheme, int colorId);

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeColor")]
		internal static extern IntPtr a(IntPtr hTheme, int partId, int stateId, int propId, ref int color);

		[DllImport("uxtheme.dll", EntryPoint = "DrawThemeBackground")]
		internal static extern IntPtr a(IntPtr hTheme, IntPtr hdc, int partId, int stateId, ac rect, ac clipRect);

		[DllImport("uxtheme.dll", EntryPoint = "IsThemeActive")]
		internal static extern bool a();

		[DllImport("uxtheme.dll", EntryPoint = "GetThemeAppProperties")]
		internal static extern int sk();

		[DllImport("user32.dll", EntryPoint = "GetDesktopWindow")]
		internal static extern IntPtr sl();

		[DllImport("user32.dll", EntryPoint = "GetDC")]
		internal static extern IntPtr a(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "ReleaseDC")]
		internal static extern int a(IntPtr hWnd, IntPtr hdc);

		[DllImport("gdi32.dll", EntryPoint = "BitBlt")]
		internal static extern bool a(IntPtr hdcDest, int xDest, int yDest, int width, int height, IntPtr hdcSrc, int xSrc, int ySrc, int rop);

		[DllImport("gdi32.dll", EntryPoint = "CreateRectRgn")]
		internal static extern IntPtr a(int left, int top, int right, int bottom);

		[DllImport("gdi32.dll", EntryPoint = "DeleteObject")]
		internal static extern bool b(IntPtr hObject);

		[DllImport("gdi32.dll", EntryPoint = "SelectClipRgn")]
		internal static extern int c(IntPtr hdc, IntPtr hRgn);
	}
}
