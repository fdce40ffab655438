/*
 * Draws a button face onto a GDI+ Graphics with the native visual-style renderer of the "tooltip"
 * theme class. It returns false without drawing when that class cannot be opened, so the caller
 * can paint another way.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Security.Permissions;

namespace Janus.Windows.ButtonBar.Internal
{
    internal class TooltipThemePainter
    {
        internal TooltipThemePainter()
        {
        }

        /// <summary>
        /// bounds is shifted by offset before drawing, and only the part inside the Graphics'
        /// current clip bounds is painted.
        /// </summary>
        public static bool DrawBackground(Graphics graphics, Rectangle bounds, bool hot, bool pressed, bool enabled, Point offset)
        {
            IntPtr theme = NativeMethods.OpenThemeData(IntPtr.Zero, "tooltip");



            int colorValue = NativeMethods.GetThemeSysColor(theme, 15);
            System.Drawing.ColorTranslator.FromOle(colorValue);
            if (theme == IntPtr.Zero)
            {
                return false;
            }

            
            // The clip bounds are read before GetHdc, then turned into a GDI region selected on
            // the HDC so the native draw keeps within them. The region is deselected and deleted
            // before the HDC is released.
            NativeMethods.RECT clipRect = NativeMethods.RECT.FromRectangle(graphics.ClipBounds);
            IntPtr hdc = graphics.GetHdc();


            IntPtr clipRegion = NativeMethods.CreateRectRgn(clipRect.left, clipRect.top, clipRect.right, clipRect.bottom);
            NativeMethods.SelectClipRgn(hdc, clipRegion);
  
            bounds.Offset(offset);
            NativeMethods.RECT rect = NativeMethods.RECT.FromRectangle(bounds);

            // The state starts at 1 and becomes 4 when disabled, but pressed and hot are checked
            // afterwards and override it: pressed with hot gives 6, pressed alone 5, hot alone 2.
            // For example a disabled hot button draws state 2, and only a disabled button that is
            // neither pressed nor hot draws state 4.
            int state = 1;
            if (!enabled)
            {
                state = 4;
            }
            if (pressed && hot != false)
            {
                state = 6;
            }
            else if (pressed)
            {
                state = 5;
            }
            else if (hot)
            {
                state = 2;
            }

            NativeMethods.DrawThemeBackground(theme, hdc, 1, state, rect, rect);

            NativeMethods.SelectClipRgn(hdc, IntPtr.Zero);

            NativeMethods.DeleteObject(clipRegion);

            System.Security.Permissions.SecurityPermission permission = new System.Security.Permissions.SecurityPermission
                (System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            try
            {
                graphics.ReleaseHdc(hdc);
            }
            finally
            {
                System.Security.CodeAccessPermission.RevertAssert();
            }
            NativeMethods.CloseThemeData(ref theme);
            return true;
        }
    }
}
