using System;
using System.Drawing;								// Needed for Rectangle and RectangleF.
using System.Runtime.InteropServices;				// Needed for the P/Invoke stuff.
using System.Security;								// Needed for SuppressUmanagedCodeSecurityAttribute.

namespace Janus.Windows.ExplorerBar
{
	[SuppressUnmanagedCodeSecurity()]
	internal class NativeMethods
	{
		internal NativeMethods()
		{
		}

		#region -- THEMING CLASSES --

		/// <summary>
		/// Sequential layout matches the native RECT passed to the theme API; as a class it is
		/// passed by reference.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		public class RC
		{
			public int leftRect;
			public int topRect;
			public int rightRect;
			public int bottomRect;
			internal RC(int left, int top, int right, int bottom) 
			{
				leftRect	=	left;
				topRect		=	top;
				rightRect	=	right;
				bottomRect	=	bottom;
			}

			internal static RC FromRectangle(Rectangle r) 
			{
				return (new RC(r.Left, r.Top, r.Right, r.Bottom));
			}

			internal static RC FromRectangleF(RectangleF r)
			{
				// Casting truncates toward zero, so fractional edges are dropped rather than
				// rounded.
				return (new RC((int)r.Left, (int)r.Top, (int)r.Right, (int)r.Bottom));
			}
		}

		#endregion

		[DllImport("UXTHEME.DLL")]				// Determines if a visual style is active.
		public static extern bool IsAppThemed();
		[DllImport("UXTHEME.DLL")]				// Gets the application's theming flags.
		public static extern int	GetThemeAppProperties();
		/// <summary>
		/// OpenThemeData exists only as a wide-character export, so ExactSpelling with Unicode
		/// binds to it directly.
		/// </summary>
		[DllImport("UXTHEME.DLL", ExactSpelling=true, CharSet=CharSet.Unicode)]
		public static extern IntPtr	OpenThemeData(IntPtr hWnd, String classList);		// Opens a theme & returns a "hTheme"
		/// <summary>
		/// The native call takes the handle by value, so the ref here is passed on to it as
		/// the handle's value.
		/// </summary>
		public static IntPtr CloseThemeData(ref IntPtr hTheme)		// Closes the passed-in theme.
		{
			return CloseThemeDataNative(hTheme);
		}
		[DllImport("UXTHEME.DLL", EntryPoint="CloseThemeData")]
		private static extern IntPtr CloseThemeDataNative(IntPtr hTheme);
		[DllImport("UXTHEME.DLL")]				// Draw a part of the themed element (defined in themes.h).
		public static extern IntPtr DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int partId, int stateId, RC pRect, RC pClipRect);
		[DllImport("UXTHEME.DLL", CharSet=CharSet.Unicode)]			// Draws theme-defined text.
		public static extern IntPtr DrawThemeText(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, String sText, int iCharCount, int iTextFormatFlags, int iPointless, RC pRect);
		[DllImport("UXTHEME.DLL")]				// Draws a themed border line.
		public static extern IntPtr DrawThemeEdge(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, RC pDestRect, int iEdgeType, int iEdgeFlags, RC pOptionalContentRectangle);
		[DllImport("GDI32.DLL")]				// Selects an object into a device context.
        public static extern IntPtr SelectObject (IntPtr hDC, IntPtr hObject);
		[DllImport("UXTHEME.DLL")]				// Get the content-area's rect for clipping.
		public static extern IntPtr GetThemeBackgroundContentRect(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, RC pBounding, RC pContent);
		[DllImport("UXTHEME.DLL")]				// Draws an icon for some part of a themed element.
		public static extern IntPtr DrawThemeIcon(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, RC pRect, IntPtr hIcon, int iSubset);
		/// <summary>
		/// The colour comes back through the ref argument in native COLORREF layout; the return
		/// value is an HRESULT.
		/// </summary>
		[DllImport("UXTHEME.DLL")]				// Returns a theme's fixed-colour setting.
		public static extern IntPtr GetThemeColor(IntPtr hTheme, int iPartId, int iStateId, int iPropId, ref int iSomeColour);
		[DllImport("UXTHEME.DLL")]				// Get a user-set Windows colour.
		public static extern int GetThemeSysColor(IntPtr hTheme, int i);
		[DllImport("UXTHEME.DLL")]				// Determines whether a theme is active.
		public static extern bool IsThemeActive();
	}
}
