using System;
using System.Runtime.InteropServices;
using System.Drawing;
using System.Drawing.Imaging;
using System.Reflection;
using System.Security;

namespace Janus.Windows.TimeLine
{
  /// <summary>
  /// This skips the code-access security stack walk on each native call, so callers of these
  /// members must not come from partially trusted code.
  /// </summary>
  [SuppressUnmanagedCodeSecurity]
  internal class NativeMethods
  {
    /// <summary>
    /// These are declared as classes so they are passed by reference as pointers to RECT.
    /// Sequential layout keeps the field order left, top, right, bottom, which the native side
    /// expects.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
      internal class COMRECT
      {
        public int left;
        public int top;
        public int right;
        public int bottom;

        /// <summary>
        /// Rectangle.Right and Bottom are exclusive edges, which matches the RECT convention. For
        /// example (10,20,30,40) becomes left 10, top 20, right 40, bottom 60.
        /// </summary>
        internal static NativeMethods.COMRECT FromRectangle(Rectangle rectangle)
        {
          return new NativeMethods.COMRECT(rectangle.Left, rectangle.Top, rectangle.Right, rectangle.Bottom);
        }

        internal COMRECT(int left, int top, int right, int bottom)
        {
          this.left = left;
          this.top = top;
          this.right = right;
          this.bottom = bottom;
        }

        internal COMRECT()
        {
        }
      }

    /// <summary>
    /// Pack = 1 keeps this at exactly four bytes in the order BlendOp, BlendFlags,
    /// SourceConstantAlpha, AlphaFormat, as UpdateLayeredWindow reads it.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
      public struct BLENDFUNCTION
      {
        public byte BlendOp;
        public byte BlendFlags;
        public byte SourceConstantAlpha;
        public byte AlphaFormat;
      }

    /// <summary>
    /// The layout must match the native PAINTSTRUCT: a handle, a BOOL, a 16-byte rect of four ints,
    /// two BOOLs, then 32 reserved bytes. Reordering or removing fields corrupts BeginPaint and
    /// EndPaint.
    /// </summary>
    public struct PAINTSTRUCT
    {
      public IntPtr hdc;
      public int fErase;
      /// <summary>
      /// Rectangle is laid out as four ints, X, Y, Width and Height, so the native right and bottom
      /// values show up as Width and Height here.
      /// </summary>
      public Rectangle rcPaint;
      public int fRestore;
      public int fIncUpdate;
      public int reserved1;
      public int reserved2;
      public int reserved3;
      public int reserved4;
      public int reserved5;
      public int reserved6;
      public int reserved7;
      public int reserved8;
    }
    /// <summary>
    /// These value structs are passed by ref to UpdateLayeredWindow, and their field order must
    /// stay as the native layout.
    /// </summary>
    public struct SIZE
    {
      public int cx;
      public int cy;
    }

    public struct POINTSTRUCT
    {
      public int x;
      public int y;
    }

    public struct RECT
    {
      public int left;
      public int top;
      public int right;
      public int bottom;
    }

    /// <summary>
    /// Declared as a class so it marshals as a pointer to a native POINT.
    /// </summary>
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

    /// <summary>The DeleteDC function deletes the specified device context (DC).</summary>
    /// <returns>If the function succeeds, the return value is nonzero.</returns>
    /// <param name="hDc">A handle to the device context.</param>
    [DllImport("gdi32")]
    public static extern bool DeleteDC(IntPtr hDc);

    /// <summary>The BitBlt function performs a bit-block transfer of the color data corresponding to a rectangle of pixels from the specified source device context into a destination device context.</summary>
    /// <returns>If the function succeeds, the return value is nonzero.</returns>
    /// <param name="hdc">A handle to the destination device context.</param>
    /// <param name="x">The x-coordinate, in logical units, of the the upper-left corner of the destination rectangle.</param>
    /// <param name="y">The y-coordinate, in logical units, of the the upper-left corner of the destination rectangle.</param>
    /// <param name="cx">The width, in logical units, of the source and destination rectangles.</param>
    /// <param name="cy">The height, in logical units, of the source and the destination rectangles.</param>
    /// <param name="hdcSrc">A handle to the source device context.</param>
    /// <param name="x1">The x-coordinate, in logical units, of the upper-left corner of the source rectangle.</param>
    /// <param name="y1">The y-coordinate, in logical units, of the upper-left corner of the source rectangle.</param>
    /// <param name="rop">A raster-operation code.</param>
    [DllImport("gdi32")]
    public static extern bool BitBlt(IntPtr hdc, int x, int y, int cx, int cy, IntPtr hdcSrc, int x1, int y1, int rop);

    /// <summary>The SetParent function changes the parent window of the specified child window.</summary>
    /// <returns>If the function succeeds, the return value is a handle to the previous parent window.
    /// 
    /// If the function fails, the return value is NULL. To get extended error information, call GetLastError.</returns>
    /// <param name="hwndChild">A handle to the window that is to be the child window.</param>
    /// <param name="hwndNewParent">A handle to the new parent window. If this parameter is NULL, the desktop window becomes the new parent window. If this parameter is HWND_MESSAGE, the child window becomes a message-only window.</param>
    [DllImport("user32")]
    public static extern IntPtr SetParent(IntPtr hwndChild, IntPtr hwndNewParent);

    /// <summary>The GetWindowDC function retrieves the device context (DC) for the entire window, including title bar, menus, and scroll bars. A window device context permits painting anywhere in a window, because the origin of the device context is the upper-left corner of the window instead of the client area.</summary>
    /// <returns>If the function succeeds, the return value is the handle to a device context for the specified window's entire window.
    /// 
    /// If the function fails, the return value is NULL, indicating an error or an invalid hWnd parameter.</returns>
    /// <param name="hWnd">A handle to the window with a device context that is to be retrieved. If this value is NULL, GetWindowDC retrieves the device context for the entire screen.</param>
    [DllImport("user32")]
    public static extern IntPtr GetWindowDC(IntPtr hWnd);

    /// <summary>The BeginPaint function prepares the specified window for painting and fills a PAINTSTRUCT structure with information about the painting.</summary>
    /// <returns>If the function succeeds, the return value is the handle to a display device context for the specified window.
    /// 
    /// If the function fails, the return value is NULL, indicating that no display device context is available.</returns>
    /// <param name="hWnd">Handle to the window to be repainted</param>
    /// <param name="lpPaint">Pointer to the PAINTSTRUCT structure that is to receive painting information</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern IntPtr BeginPaint(IntPtr hWnd, ref NativeMethods.PAINTSTRUCT lpPaint);

    /// <summary>The EndPaint function marks the end of painting in the specified window. This function is required for each call to the BeginPaint function, but only after painting is complete.</summary>
    /// <returns>The return value is always nonzero.</returns>
    /// <param name="hWnd">Handle to the window that has been repainted</param>
    /// <param name="lpPaint">Pointer to the PAINTSTRUCT structure containing the painting information. This structure is filled by the BeginPaint function</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern bool EndPaint(IntPtr hWnd, ref NativeMethods.PAINTSTRUCT lpPaint);

    /// <summary>
    /// This returns the desktop window handle, which can be used as a parent or as the target for a
    /// screen DC.
    /// </summary>
    [DllImport("user32")]
    public static extern IntPtr GetDesktopWindow();

    /// <summary>The ReleaseDC function releases a device context (DC), freeing it for use by other applications. The effect of the ReleaseDC function depends on the type of DC. It frees only common and window DCs. It has no effect on class or private DCs.</summary>
    /// <returns>The return value indicates whether the DC was released. If the DC was released, the return value is 1.
    /// 
    /// If the DC was not released, the return value is zero.</returns>
    /// <param name="hWnd">Handle to the window whose DC is to be released</param>
    /// <param name="hDC">Handle to the DC to be released</param>
    [DllImport("user32")]
    public static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

    /// <summary>The GetDC function retrieves a handle to a display device context (DC) for the client area of a specified window or for the entire screen. You can use the returned handle in subsequent GDI functions to draw in the DC.</summary>
    /// <returns>If the function succeeds, the return value is a handle to the DC for the specified window's client area.
    /// If the function fails, the return value is NULL.</returns>
    /// <param name="hWnd">Handle to the window whose DC is to be retrieved. If this value is NULL, GetDC retrieves the DC for the entire screen.</param>
    [DllImport("user32.dll", CharSet=CharSet.Auto)]
    public static extern IntPtr GetDC(IntPtr hWnd);

    /// <summary>The CreateCompatibleDC function creates a memory device context (DC) compatible with the specified device.</summary>
    /// <returns>If the function succeeds, the return value is the handle to a memory device context.
    /// 
    /// If the function fails, the return value is NULL.</returns>
    /// <param name="hDC">Handle to an existing DC. If this handle is NULL, the function creates a memory DC compatible with the application's current screen.</param>
    [DllImport("gdi32.dll", CharSet=CharSet.Auto)]
    public static extern IntPtr CreateCompatibleDC(IntPtr hDC);

    /// <summary>The ShowWindow function sets the show state of the specified window.</summary>
    /// <returns>If the window was previously visible, the return value is nonzero.
    /// 
    /// If the window was previously hidden, the return value is zero.</returns>
    /// <param name="hWnd">Handle to the window</param>
    /// <param name="nCmdShow">Specifies how the window is to be shown.
    /// This parameter is ignored the first time an application calls ShowWindow, if the program that launched the application provides a STARTUPINFO structure. Otherwise, the first time ShowWindow is called, the value should be the value obtained by the WinMain function in its nCmdShow parameter. In subsequent calls, this parameter can be one of the following values.</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern int ShowWindow(IntPtr hWnd, short nCmdShow);

    /// <summary>The ShowCaret function makes the caret visible on the screen at the caret's current position. When the caret becomes visible, it begins flashing automatically.</summary>
    /// <returns>The return value is TRUE if the function is successful, FALSE otherwise.
    /// 
    /// To get extended error information, call GetLastError.</returns>
    /// <param name="hWnd">Handle to the window that owns the caret</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern bool ShowCaret(IntPtr hWnd);

    /// <summary>The LoadCursor function loads the specified cursor resource from the executable (.EXE) file associated with an application instance.</summary>
    /// <returns>The return value is the handle of the loaded cursor if the function is successful, FALSE otherwise.
    /// 
    /// </returns>
    /// <param name="hInstance">Handle to an instance of the module whose executable file contains the cursor to be loaded</param>
    /// <param name="lpCursorName">Ordinal cursor</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    internal static extern IntPtr LoadCursor(IntPtr hInstance, uint lpCursorName);

    /// <summary>The SetCursor function sets the cursor shape.</summary>
    /// <returns>The return value is the handle of the previous cursor, if there was one. If there was no previous cursor, the return value is NULL.</returns>
    /// <param name="hCursor">Handle to the cursor. The cursor must have been created by the CreateCursor function or loaded by the LoadCursor or LoadImage function. If this parameter is NULL, the cursor is removed.</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern IntPtr SetCursor(IntPtr hCursor);

    /// <summary>The HideCaret function removes the caret from the screen. Hiding a caret does not destroy its current shape or invalidate the insertion point.</summary>
    /// <returns>The return value is TRUE if the function is successful, FALSE otherwise.
    /// 
    /// To get extended error information, call GetLastError.</returns>
    /// <param name="hWnd">Handle to the window that owns the caret</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern bool HideCaret(IntPtr hWnd);

    /// <summary>Updates the position, size, shape, content, and translucency of a layered window.</summary>
    /// <returns>If the function succeeds, the return value is nonzero.
    /// 
    /// If the function fails, the return value is zero.</returns>
    /// <param name="hwnd">Handle to a layered window</param>
    /// <param name="hdcDst">Handle to a DC for the screen. This handle is obtained by specifying NULL when calling the function. It is used for palette color matching when the window contents are updated.</param>
    /// <param name="pptDst">New screen position of the layered window. If the current position is not changing, pptDst can be NULL.</param>
    /// <param name="psize">New size of the layered window. If the size of the window is not changing, psize can be NULL.</param>
    /// <param name="hdcSrc">Handle to the DC for the surface that defines the layered window.</param>
    /// <param name="pptSrc">Location of the layer in the DC. If hdcSrc is NULL, pprSrc should be NULL.</param>
    /// <param name="crKey">COLORREF structure that specifies the transparency color key to be used when composting the layered window. To generate a COLORREF, use the RGB macro.</param>
    /// <param name="pblend">Pointer to a BLENDFUNCTION structure that specifies the transparency value to be used when composing the layered window.</param>
    /// <param name="dwFlags">Flags. This parameter can be one or more of the values in the following table.</param>
    [DllImport("User32.dll", CharSet=CharSet.Auto)]
    public static extern bool UpdateLayeredWindow(IntPtr hwnd, IntPtr hdcDst, ref NativeMethods.POINTSTRUCT pptDst, ref NativeMethods.SIZE psize, IntPtr hdcSrc, ref NativeMethods.POINTSTRUCT pptSrc, int crKey, ref NativeMethods.BLENDFUNCTION pblend, int dwFlags);

    /// <summary>The SetWindowPos function changes the size, position, and Z order of a child, pop-up, or top-level window. These windows are ordered according to their appearance on the screen. The topmost window receives the highest rank and is the first window in the Z order.</summary>
    /// <returns>If the function succeeds, the return value is nonzero.
    /// 
    /// If the function fails, the return value is zero. To get extended error information, call GetLastError.</returns>
    /// <param name="hWnd">Handle to the window</param>
    /// <param name="hWndInsertAfter">Handle to the window to precede the positioned window in the Z order. This parameter must be a window handle or one of the following values.</param>
    /// <param name="X">Specifies the new position of the left side of the window, in client coordinates</param>
    /// <param name="Y">Specifies the new position of the top of the window, in client coordinates</param>
    /// <param name="cx">Specifies the new width of the window, in pixels</param>
    /// <param name="cy">Specifies the new height of the window, in pixels</param>
    /// <param name="uFlags">Specifies sizing and positioning options. This parameter can be a combination of the following values.</param>
    [DllImport("user32")]
    public static extern IntPtr SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, int uFlags);

    /// <summary>The DrawFocusRect function draws a rectangle in the style used to indicate that the rectangle has the focus. It is used only with display devices.</summary>
    [DllImport("user32")]
    public static extern int DrawFocusRect(IntPtr hdc, NativeMethods.COMRECT lprc);

    /// <summary>The GetWindowRect function retrieves the dimensions of the bounding rectangle of the specified window. The dimensions are given in screen coordinates that are relative to the upper-left corner of the screen.</summary>
    [DllImport("user32")]
    public static extern int GetWindowRect(IntPtr hwnd, ref NativeMethods.RECT lpRect);

    /// <summary>The SendMessage function sends the specified message to a window or windows. The function calls the window procedure for the specified window and does not return until the window procedure has processed the message.</summary>
    /// <returns>The return value specifies the result of the message processing and depends on the message sent.</returns>
    /// <param name="hWnd">Handle to the window whose window procedure will receive the message. If this parameter is HWND_BROADCAST ((HWND)0xffff), the message is sent to all top-level windows in the system, including disabled or invisible unowned windows, overlapped windows, and pop-up windows; but the message is not sent to child windows.</param>
    /// <param name="Msg">Specifies the message to be sent.</param>
    /// <param name="wParam">Specifies additional message-specific information.</param>
    /// <param name="lParam">Specifies additional message-specific information.</param>
    [DllImport("user32")]
    public static extern int SendMessage(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

    /// <summary>
    /// Determines whether a specified visual style is applied to an application.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern bool IsAppThemed();

    /// <summary>
    /// Retrieves the settings for theme-defined application properties.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern int GetThemeAppProperties();

    /// <summary>
    /// Opens the theme data for a window and its associated class.
    /// </summary>
    [DllImport("uxtheme.dll", CharSet=CharSet.Unicode, ExactSpelling=true)]
    public static extern IntPtr OpenThemeData(IntPtr hWnd, string pszClassList);

    /// <summary>
    /// Closes the theme data handle.
    /// </summary>
    public static IntPtr CloseThemeData(ref IntPtr hTheme)
    {
      return CloseThemeDataNative(hTheme);
    }

    [DllImport("uxtheme.dll", EntryPoint="CloseThemeData")]
    private static extern IntPtr CloseThemeDataNative(IntPtr hTheme);

    /// <summary>
    /// Draws the background image for a window component.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern IntPtr DrawThemeBackground(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, NativeMethods.COMRECT pRect, NativeMethods.COMRECT pClipRect);

    /// <summary>
    /// Draws text using the color and font defined by the visual style.
    /// </summary>
    [DllImport("uxtheme.dll", CharSet=CharSet.Unicode)]
    public static extern IntPtr DrawThemeText(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, string pszText, int iCharCount, int dwTextFlags, int dwTextFlags2, NativeMethods.COMRECT pRect);

    /// <summary>
    /// Draws one or more edges of rectangle by using the edge styles defined by a visual style.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern IntPtr DrawThemeEdge(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, NativeMethods.COMRECT pDestRect, int uEdge, int uFlags, NativeMethods.COMRECT pContentRect);

    /// <summary>
    /// Selects an object into the specified device context (DC). The new object replaces the previous 
    /// object of the same type.
    /// </summary>
    /// <returns>If the selected object is not a region and the function succeeds, the return value is 
    /// the handle of the object being replaced. If the selected object is a region and the function 
    /// succeeds, the return value is either SIMPLEREGION, COMPLEXREGION, or NULLREGION. If an error 
    /// occurs, the return value is GDI_ERROR.
    /// </returns>
    /// <param name="hdc">Handle to the DC</param>
    /// <param name="hgdiobj">Handle to the object to be selected. The specified object must have been
    /// created by one of the GDI functions or GetStockObject.</param>
    [DllImport("gdi32.dll")]
    public static extern IntPtr SelectObject(IntPtr hdc, IntPtr hgdiobj);

    /// <summary>
    /// Deletes a logical pen, brush, font, bitmap, region, or palette, freeing all system resources 
    /// associated with the object. After the object is deleted, the specified handle is no longer 
    /// valid. 
    /// </summary>
    /// <param name="hObject">Handle to a logical pen, brush, font, bitmap, region, or palette</param>
    [DllImport("gdi32.dll")]
    public static extern IntPtr DeleteObject(IntPtr hObject);

    /// <summary>
    /// Retrieves the size of the background inside the margins for a theme background part.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern IntPtr GetThemeBackgroundContentRect(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, NativeMethods.COMRECT pBoundingRect, NativeMethods.COMRECT pContentRect);

    /// <summary>
    /// Draws an icon or bitmap using the color and font defined by the visual style.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern IntPtr DrawThemeIcon(IntPtr hTheme, IntPtr hdc, int iPartId, int iStateId, NativeMethods.COMRECT pRect, IntPtr himl, int iImageIndex);

    /// <summary>
    /// Gets the value of a color in the system color scheme. The color value depends on the uiColor value 
    /// passed to it.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern IntPtr GetThemeColor(IntPtr hTheme, int iPartId, int iStateId, int iPropId, ref int pColor);

    /// <summary>
    /// Retrieves the value of a system color.
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern int GetThemeSysColor(IntPtr hTheme, int nIndex);

    /// <summary>
    /// Determines whether current application themes are active. 
    /// </summary>
    [DllImport("uxtheme.dll")]
    public static extern bool IsThemeActive();
  }

}
