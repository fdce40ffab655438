namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Skips the runtime security stack walk on each native call made through these declarations.
	/// </summary>
	[System.Security.SuppressUnmanagedCodeSecurity()]
	internal class NativeMethods
	{
		#region DllImports
		/// <summary>
		/// Returns the result as a pointer; callers here do not inspect it.
		/// </summary>
		[DllImport("user32")]
		public static extern IntPtr SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int intX, int intY, int intCX, int intCY, int uiFlags);

		// Summary:
		//     Opens the theme data for a window and its associated class.
		//
		// Parameters:
		//   hwnd:
		//     Handle to the window for which theme data is needed.
		//
		//   pszClassList:
		//     Class list.
		//
		// Returns:
		//     An integer value that represents an HTHEME. The OpenThemeData function
		//     returns NULL when it fails.
		[DllImport("uxtheme.dll", CharSet = CharSet.Unicode, ExactSpelling = true)]
		public static extern IntPtr OpenThemeData(IntPtr hwnd, string pszClassList);

		// Summary:
		//     Closes the theme data handle.
		//
		// Parameters:
		//   hTheme:
		//     Theme data handle.
		//
		// Returns:
		//     If the function succeeds, the return value is S_OK. Otherwise, it is
		//     an error code.
		public static IntPtr CloseThemeData(ref IntPtr hTheme)
		{
			return CloseThemeDataNative(hTheme);
		}

		[DllImport("uxtheme.dll", EntryPoint = "CloseThemeData")]
		private static extern IntPtr CloseThemeDataNative(IntPtr hTheme);

		// Summary:
		//     Draws the visual style background defined by the current theme for a
		//     specified window component.
		//
		// Parameters:
		//   hTheme:
		//     The idenifier of the theme handle.
		//
		//   hdc:
		//     The handle to the device content.
		//
		//   iPartId:
		//     The part to be drawn.
		//
		//   iStateId:
		//     The state to which iPartId is modified.
		//
		//   pRect:
		//     A UNMANAGED pointer to a rectangle that contains the coordinates of the
		//     client area to use for drawing.
		//
		//   pClipRect:
		//     A UNMANAGED pointer to a rectangle that defines a clip area within pRect.
		//
		// Returns:
		//     The return value is independent of whether the theme data handle (hTheme)
		//     is valid. If the function succeeds, the return value is S_OK. If the
		//     function fails, it returns an error value.
		[DllImport("uxtheme.dll")]
		public static extern IntPtr DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, [In] RECT pRect, [In] RECT pClipRect);

		/// <summary>
		/// Unicode marshalling matches the wide-character text that the theme API expects.
		/// </summary>
		[DllImport("uxtheme.dll", CharSet = CharSet.Unicode)]
		public static extern IntPtr DrawThemeText(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, string pszText, int iCharCount, int dwTextFlags, int dwTextFlags2, [In] RECT pRect);

		// Summary:
		//     Draws a border of one or more edges of a rectangle in the style defined
		//     by the current theme.
		//
		// Parameters:
		//   hTheme:
		//     Theme data handle.
		//
		//   hdc:
		//     Handle to the device context.
		//
		//   iPartId:
		//     Part to be drawn.
		//
		//   iStateId:
		//     State of the part.
		//
		//   pDestRect:
		//     The destination rectangle.
		//
		//   uEdge:
		//     Edges of the rectangle to be drawn.
		//
		//   uFlags:
		//     Rectangle flags that modify the drawing of border.
		//
		//   pContentRect:
		//     Buffer to recieve a rectangle.
		//
		// Returns:
		//     If the function succeeds, the return value is S_OK. Otherwise, it is
		//     an error code.
		[DllImport("uxtheme.dll")]
		public static extern IntPtr DrawThemeEdge(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, [In] RECT pDestRect, int uEdge, int uFlags, [In] RECT pContentRect);

		// Summary:
		//     Selects an object into the specified device context (DC). The new object
		//     replaces the previous object of the same type.
		//
		// Parameters:
		//   hdc:
		//     Handle to the DC.
		//
		//   hgdiobj:
		//     Handle to the object to be selected. The specified object must have been
		//     created by using one of the following functions. Bitmap, Brush, Font,
		//     Pen, Region.
		//
		// Returns:
		//     A handle to the object being replaced.
		[DllImport("gdi32.dll")]
		public static extern IntPtr SelectObject(IntPtr hdc, IntPtr hgdiobj);

		// Summary:
		//     Deletes a logical pen, brush, font, bitmap, region, or palette, freeing
		//     all system resources associated with the object. After the object is
		//     deleted, the specified handle is no longer valid.
		//
		// Parameters:
		//   hObject:
		//     Handle to a logical pen, brush, font, bitmap, region, or palette.
		//
		// Returns:
		//     True if the function succeeds, False if the specified handle is NULL
		//     or is not valid, or if the handle is a stock object.
		[DllImport("gdi32.dll")]
		public static extern IntPtr DeleteObject(IntPtr hObject);

		// Summary:
		//     Calculates the client area for the specified window part and visual style.
		//
		// Parameters:
		//   hTheme:
		//     The theme to be used.
		//
		//   hdc:
		//     The device context to be used when calculating the client area.
		//
		//   iPartId:
		//     The window part.
		//
		//   iStateId:
		//     The state of the window part.
		//
		//   pBoundingRect:
		//     The bounding rectangle for the window part.
		//
		//   pClipRect:
		//     Receives the content rectangle.
		//
		// Returns:
		//     If the function succeeds, the return value is S_OK; otherwise, it is
		//     an error code.
		[DllImport("uxtheme.dll")]
		public static extern IntPtr GetThemeBackgroundContentRect(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, [In] RECT pBoundingRect, RECT pClipRect);

		// Summary:
		//     Draws an image that is defined in an image list within the specified
		//     rectangle in a visual style - dependent manner.
		//
		// Parameters:
		//   hTheme:
		//     Theme data.
		//
		//   hdc:
		//     Device context.
		//
		//   iPartId:
		//     Part to be drawn.
		//
		//   iStateId:
		//     State of the part.
		//
		//   pRect:
		//     The rectangle.
		//
		//   hIcl:
		//     Image list.
		//
		//   iImageIndex:
		//     The image index.
		//
		// Returns:
		//     If the function succeeds, the return value is S_OK. Otherwise, it is
		//     an error code.
		[DllImport("uxtheme.dll")]
		public static extern IntPtr DrawThemeIcon(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, [In] RECT pRect, IntPtr hIcl, int iImageIndex);

		// Summary:
		//     Retrieves the value of a color property.
		//
		// Parameters:
		//   hTheme:
		//     Theme handle.
		//
		//   iPartId:
		//     Part identifier.
		//
		//   iStateId:
		//     State identifier.
		//
		//   iPropId:
		//     Property identifier.
		//
		//   pColor:
		//     When this method returns, contains the requested information.
		//
		// Returns:
		//     If the function succeeds, the return value is S_OK. Otherwise, it is
		//     an error code.
		[DllImport("uxtheme.dll")]
		public static extern IntPtr GetThemeColor(IntPtr hTheme, int iPartId, int iStateId, int iPropId, ref int pColor);

		// Summary:
		//     Retrieves the value of a system color.
		//
		// Parameters:
		//   hTheme:
		//     Theme handle.
		//
		//   iColorId:
		//     System color index.
		//
		// Returns:
		//     The system color value.
		[DllImport("uxtheme.dll")]
		public static extern int GetThemeSysColor(IntPtr hTheme, int iColorId);

		// Summary:
		//     Retrieves a value indicating whether the current application theme is
		//     active.
		//
		// Returns:
		//     true if an application theme is active; otherwise, false.
		[DllImport("uxtheme.dll")]
		public static extern bool IsThemeActive();

		// Summary:
		//     Determines whether a visual style for the specified AppName and optional
		//     AppProperty is set in the Visual Style Manager (VSM) on the User object.
		//
		// Returns:
		//     true if a visual style for the specified AppName and optional AppProperty
		//     is set in the VSM; otherwise, false.
		[DllImport("uxtheme.dll")]
		public static extern bool IsAppThemed();

		// Summary:
		//     Gets the current theme application property settings.
		//
		// Returns:
		//     A DWORD bitfield containing the current theme application options.
		[DllImport("uxtheme.dll")]
		public static extern int GetThemeAppProperties();
		#endregion

		#region CreateWindow
		/// <summary>
		/// Used to detach the popup from its parent window and later to put it back; the returned
		/// previous parent is kept by the caller.
		/// </summary>
		[DllImport("user32")]
		public static extern IntPtr SetParent(IntPtr hWnd, IntPtr hWndNewParent);
		#endregion

		#region Classes and Structs

		// Summary:
		//     Structure used to designate a rectangular area on the display device.
		[StructLayout(LayoutKind.Sequential)]
		internal class RECT
		{
			public int left;
			public int top;
			public int right;
			public int bottom;
			/// <summary>
			/// Converts position and size into edge coordinates; x=10, y=5, w=20, h=8 gives left
			/// 10, top 5, right 30, bottom 13.
			/// </summary>
			internal static RECT FromXYWH(Rectangle r)
			{
				return new RECT(r.Left, r.Top, r.Right, r.Bottom);
			}

			internal RECT(int left, int top, int right, int bottom)
			{
				this.left = left;
				this.top = top;
				this.right = right;
				this.bottom = bottom;
			}
		}

		// Summary:
		//     Structure that defines the coordinates of a point.
		[StructLayout(LayoutKind.Sequential)]
		internal class POINT
		{
			public int x;
			public int y;
			public POINT(int x, int y)
			{
				this.x = x;
				this.y = y;
			}
		}
		#endregion
	}
}
