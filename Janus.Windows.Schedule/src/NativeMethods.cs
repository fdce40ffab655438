/*
 * Wraps user32, gdi32 and uxtheme calls behind static methods that call the private extern
 * declarations and catch only a missing library or entry point. Missing records that case in the
 * shared themeMissing flag, and each wrapper returns its fixed failure value instead of throwing.
 * Any other exception is rethrown unchanged. OpenThemeData, GetThemeAppProperties and IsAppThemed
 * check the flag first. Because any wrapper can set the flag, a missing user32 also makes those
 * three return at once. The other wrappers still try the native call every time.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Security;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The user32, gdi32 and uxtheme functions the painters and the tool tip window call. Where a
	/// library or entry point is missing (Mono has no user32 or uxtheme), a call does nothing and
	/// answers as the function does when it fails (a zero handle, false or 0), so the callers take
	/// their paths for an unthemed system without layered windows.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	internal class NativeMethods
	{
		/// <summary>A RECT passed by pointer: a class, so it goes by reference.</summary>
		[StructLayout(LayoutKind.Sequential)]
		internal class RECT
		{
			public int left;
			public int top;
			public int right;
			public int bottom;

			/// <summary>
			/// Rectangle.Right and Bottom are exclusive, as RECT expects, so Rectangle(10, 20, 30,
			/// 40) becomes left 10, top 20, right 40, bottom 60.
			/// </summary>
			internal static RECT FromRectangle(Rectangle r)
			{
				RECT rect = new RECT();
				rect.left = r.Left;
				rect.top = r.Top;
				rect.right = r.Right;
				rect.bottom = r.Bottom;
				return rect;
			}
		}

		/// <summary>
		/// A struct, unlike RECT, so it can be passed by ref to GetWindowRect and laid out inline
		/// inside PAINTSTRUCT.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		internal struct WINDOWRECT
		{
			public int left;
			public int top;
			public int right;
			public int bottom;
		}

		[StructLayout(LayoutKind.Sequential)]
		internal struct POINT
		{
			public int x;
			public int y;
		}

		[StructLayout(LayoutKind.Sequential)]
		internal struct SIZE
		{
			public int cx;
			public int cy;
		}

		/// <summary>
		/// Pack = 1 keeps the four bytes together with no padding, giving the 4-byte layout the
		/// native blend function uses.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, Pack = 1)]
		internal struct BLENDFUNCTION
		{
			public byte BlendOp;
			public byte BlendFlags;
			public byte SourceConstantAlpha;
			public byte AlphaFormat;
		}

		[StructLayout(LayoutKind.Sequential)]
		internal struct PAINTSTRUCT
		{
			public IntPtr hdc;
			public int fErase;
			public WINDOWRECT rcPaint;
			public int fRestore;
			public int fIncUpdate;
			/// <summary>
			/// The 32 reserved bytes are marshalled by value as part of the structure, so the
			/// managed size matches the native one.
			/// </summary>
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 32)]
			public byte[] rgbReserved;
		}

		/// <summary>
		/// Private, so every native call goes through a wrapper below and picks up its
		/// missing-library handling.
		/// </summary>
		private static class Native
		{
			/// <summary>
			/// ExactSpelling with Unicode binds this exact export name and passes the class list as
			/// UTF-16.
			/// </summary>
			[DllImport("uxtheme.dll", CharSet = CharSet.Unicode, ExactSpelling = true)]
			internal static extern IntPtr OpenThemeData(IntPtr hwnd, string pszClassList);
			[DllImport("uxtheme.dll")]
			internal static extern int CloseThemeData(IntPtr hTheme);
			[DllImport("uxtheme.dll")]
			internal static extern int GetThemeColor(IntPtr hTheme, int iPartId, int iStateId, int iPropId, ref int pColor);
			[DllImport("uxtheme.dll")]
			internal static extern int GetThemeSysColor(IntPtr hTheme, int iColorId);
			[DllImport("uxtheme.dll")]
			internal static extern int DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, RECT pRect, RECT pClipRect);
			[DllImport("uxtheme.dll")]
			internal static extern int GetThemeAppProperties();
			[DllImport("uxtheme.dll")]
			internal static extern bool IsAppThemed();
			[DllImport("user32.dll")]
			internal static extern IntPtr GetDC(IntPtr hWnd);
			[DllImport("user32.dll")]
			internal static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);
			[DllImport("gdi32.dll")]
			internal static extern int GetDeviceCaps(IntPtr hdc, int nIndex);
			[DllImport("user32.dll")]
			internal static extern IntPtr SetParent(IntPtr hWndChild, IntPtr hWndNewParent);
			[DllImport("user32.dll")]
			internal static extern bool ShowWindow(IntPtr hWnd, int nCmdShow);
			/// <summary>
			/// The cursor name is passed as an integer resource id rather than a string.
			/// </summary>
			[DllImport("user32.dll")]
			internal static extern IntPtr LoadCursor(IntPtr hInstance, uint lpCursorName);
			[DllImport("user32.dll")]
			internal static extern IntPtr SetCursor(IntPtr hCursor);
			[DllImport("user32.dll")]
			internal static extern bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int x, int y, int cx, int cy, int uFlags);
			[DllImport("gdi32.dll")]
			internal static extern IntPtr CreateCompatibleDC(IntPtr hDC);
			[DllImport("gdi32.dll")]
			internal static extern IntPtr SelectObject(IntPtr hDC, IntPtr hObject);
			[DllImport("gdi32.dll")]
			internal static extern bool DeleteObject(IntPtr hObject);
			[DllImport("gdi32.dll")]
			internal static extern bool DeleteDC(IntPtr hdc);
			[DllImport("user32.dll")]
			internal static extern bool UpdateLayeredWindow(IntPtr hwnd, IntPtr hdcDst, ref POINT pptDst, ref SIZE psize, IntPtr hdcSrc, ref POINT pprSrc, int crKey, ref BLENDFUNCTION pblend, int dwFlags);
			[DllImport("user32.dll")]
			internal static extern IntPtr BeginPaint(IntPtr hWnd, ref PAINTSTRUCT ps);
			[DllImport("user32.dll")]
			internal static extern bool EndPaint(IntPtr hWnd, ref PAINTSTRUCT ps);
			[DllImport("user32.dll")]
			internal static extern bool GetWindowRect(IntPtr hWnd, ref WINDOWRECT rect);
		}

		// Set once a native library turned out to be missing (Mono on Linux): later calls to the
		// theme functions return their failure values at once instead of throwing again.
		private static bool themeMissing;

		/// <summary>
		/// Only DllNotFoundException and EntryPointNotFoundException count as missing. Any other
		/// exception returns false, so the caller rethrows it, and the flag is not set.
		/// </summary>
		private static bool Missing(Exception e)
		{
			bool missing = e is DllNotFoundException || e is EntryPointNotFoundException;
			if (missing)
				themeMissing = true;
			return missing;
		}

		internal static IntPtr OpenThemeData(IntPtr hwnd, string classList)
		{
			// Once the flag is set, this returns zero without attempting the call, so callers
			// holding a zero theme handle take their unthemed path.
			if (themeMissing) return IntPtr.Zero;
			try { return Native.OpenThemeData(hwnd, classList); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		/// <summary>
		/// The handle is passed by ref so the caller's variable is cleared. A second call then
		/// hands zero to CloseThemeData.
		/// </summary>
		internal static void CloseThemeData(ref IntPtr hTheme)
		{
			try { Native.CloseThemeData(hTheme); }
			catch (Exception e) { if (!Missing(e)) throw; }
			// Cleared whether the native close succeeded, failed or was missing.
			hTheme = IntPtr.Zero;
		}

		/// <summary>
		/// On a missing library, color is left untouched and -1 is returned. A caller that reuses
		/// one variable across queries keeps its previous value. For example, Office2003Colors then
		/// reads an earlier colour back out of i.
		/// </summary>
		internal static int GetThemeColor(IntPtr hTheme, int part, int state, int prop, ref int color)
		{
			try { return Native.GetThemeColor(hTheme, part, state, prop, ref color); }
			catch (Exception e) { if (Missing(e)) return -1; throw; }
		}

		internal static int GetThemeSysColor(IntPtr hTheme, int colorId)
		{
			try { return Native.GetThemeSysColor(hTheme, colorId); }
			catch (Exception e) { if (Missing(e)) return 0; throw; }
		}

		/// <summary>
		/// Returns -1 when missing, the same value as GetThemeColor, so callers can check one
		/// failure result.
		/// </summary>
		internal static int DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int part, int state, RECT rect, RECT clip)
		{
			try { return Native.DrawThemeBackground(hTheme, hdc, part, state, rect, clip); }
			catch (Exception e) { if (Missing(e)) return -1; throw; }
		}

		internal static int GetThemeAppProperties()
		{
			// Zero here reads as no theme properties enabled.
			if (themeMissing) return 0;
			try { return Native.GetThemeAppProperties(); }
			catch (Exception e) { if (Missing(e)) return 0; throw; }
		}

		internal static bool IsAppThemed()
		{
			if (themeMissing) return false;
			try { return Native.IsAppThemed(); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		internal static IntPtr GetDC(IntPtr hWnd)
		{
			try { return Native.GetDC(hWnd); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static int ReleaseDC(IntPtr hWnd, IntPtr hDC)
		{
			try { return Native.ReleaseDC(hWnd, hDC); }
			catch (Exception e) { if (Missing(e)) return 0; throw; }
		}

		internal static int GetDeviceCaps(IntPtr hdc, int index)
		{
			try { return Native.GetDeviceCaps(hdc, index); }
			catch (Exception e) { if (Missing(e)) return 0; throw; }
		}

		/// <summary>
		/// Returns the previous parent handle. MonthPickerPopup.Drop saves it and UnDrop passes it
		/// back. When missing, zero is returned, so UnDrop reparents to zero.
		/// </summary>
		internal static IntPtr SetParent(IntPtr child, IntPtr newParent)
		{
			try { return Native.SetParent(child, newParent); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static bool ShowWindow(IntPtr hWnd, int cmdShow)
		{
			try { return Native.ShowWindow(hWnd, cmdShow); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		internal static IntPtr LoadCursor(IntPtr hInstance, uint cursorName)
		{
			try { return Native.LoadCursor(hInstance, cursorName); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static IntPtr SetCursor(IntPtr hCursor)
		{
			try { return Native.SetCursor(hCursor); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		/// <summary>
		/// Flags are passed through unchanged. The popup uses this with HWND_TOPMOST (-1) to raise
		/// itself above other windows.
		/// </summary>
		internal static bool SetWindowPos(IntPtr hWnd, IntPtr insertAfter, int x, int y, int cx, int cy, int flags)
		{
			try { return Native.SetWindowPos(hWnd, insertAfter, x, y, cx, cy, flags); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		internal static IntPtr CreateCompatibleDC(IntPtr hDC)
		{
			try { return Native.CreateCompatibleDC(hDC); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static IntPtr SelectObject(IntPtr hDC, IntPtr hObject)
		{
			try { return Native.SelectObject(hDC, hObject); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static bool DeleteObject(IntPtr hObject)
		{
			try { return Native.DeleteObject(hObject); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		internal static bool DeleteDC(IntPtr hdc)
		{
			try { return Native.DeleteDC(hdc); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		/// <summary>
		/// False when missing, so layered-window callers see the same result as a native failure.
		/// </summary>
		internal static bool UpdateLayeredWindow(IntPtr hwnd, IntPtr hdcDst, ref POINT dst, ref SIZE size, IntPtr hdcSrc, ref POINT src, int key, ref BLENDFUNCTION blend, int flags)
		{
			try { return Native.UpdateLayeredWindow(hwnd, hdcDst, ref dst, ref size, hdcSrc, ref src, key, ref blend, flags); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		/// <summary>
		/// A zero DC is returned when missing. Any drawing with it must be skipped, and EndPaint
		/// then also returns false.
		/// </summary>
		internal static IntPtr BeginPaint(IntPtr hWnd, ref PAINTSTRUCT ps)
		{
			try { return Native.BeginPaint(hWnd, ref ps); }
			catch (Exception e) { if (Missing(e)) return IntPtr.Zero; throw; }
		}

		internal static bool EndPaint(IntPtr hWnd, ref PAINTSTRUCT ps)
		{
			try { return Native.EndPaint(hWnd, ref ps); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}

		/// <summary>
		/// On a missing library, rect keeps whatever values the caller put in it.
		/// </summary>
		internal static bool GetWindowRect(IntPtr hWnd, ref WINDOWRECT rect)
		{
			try { return Native.GetWindowRect(hWnd, ref rect); }
			catch (Exception e) { if (Missing(e)) return false; throw; }
		}
	}
}
