/*
 * Reports whether visual styles and layered windows can be used, and draws themed parts through
 * the native theme API. The query methods assert unmanaged-code permission, turn any exception
 * into false and revert the assert in finally. Most drawing methods turn pushed, hot and focus
 * flags into a numeric state and pass it, with a part number, to DrawPart. DrawPart opens a theme
 * handle, borrows the Graphics' HDC, draws, hands the HDC back and closes the handle.
 * ToolTipWindow calls CanUseLayeredWindows once per window to decide on shadow and fade.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// All members are static and nothing is cached between calls, so callers can use them in any
    /// order and from any place that has a Graphics.
    /// </summary>
    internal class ThemeRenderer
    {
        /// <summary>
        /// True only when themes are available and active and the theme base colour is one of the
        /// three recognised palettes; any exception gives false.
        /// </summary>
        public static bool IsXPThemeActive()
        {
            // The assert stops the permission stack walk at this frame, so callers that lack
            // unmanaged-code permission can still reach the native theme calls below.
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                // Without platform theme support the method returns before any native theme
                // function is reached.
                if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
                {
                    return false;
                }
                if (IsThemingEnabled())
                {
                    // The handle is opened with a null window, so the data is not tied to any
                    // particular window.
                    IntPtr intPtr = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᓞᓝᓝᓘᓗ"));
                    // The native call returns an OLE colour value, which FromOle turns into a
                    // Color so its channels can be compared.
                    int col = NativeMethods.GetThemeSysColor(intPtr, 13);
                    Color color = ColorTranslator.FromOle(col);
                    // The handle is closed before any comparison, so none of the return paths
                    // below keeps it open.
                    NativeMethods.CloseThemeData(ref intPtr);
                    intPtr = IntPtr.Zero;
                    // Only an exact match on all three channels counts. For example, a colour one
                    // step off in any channel falls through every check and gives false.
                    if (color.R == 0x31 && color.G == 0x6a && color.B == 0xc5)
                    {
                        return true;
                    }
                    if (color.R == 0x93 && color.G == 160 && color.B == 0x70)
                    {
                        return true;
                    }
                    if (color.R == 0xb2 && color.G == 180 && color.B == 0xbf)
                    {
                        return true;
                    }
                }
                return false;
            }
            catch
            {
                // This also catches failures raised by the native calls, so callers get false
                // instead of an exception.
                return false;
            }
            finally
            {
                // The unmanaged-code assert is always reverted, even on an early return or an
                // exception.
                CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// With strictCheck set, this applies the stricter palette check; otherwise any active theme is
        /// enough.
        /// </summary>
        public static bool IsThemeActive(bool strictCheck)
        {
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                // IsXPThemeActive makes and reverts its own assert in its own frame, so the assert
                // made here stays in force until this finally runs.
                if (strictCheck)
                {
                    return ThemeRenderer.IsXPThemeActive();
                }
                if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
                {
                    return false;
                }
                // These are the same checks as the strict path, minus the comparison against the
                // three palettes.
                if (IsThemingEnabled())
                {
                    return true;
                }
                return false;
            }
            catch
            {
                return false;
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// Needs layered-window support and a value of at least 16 from the device query at index
        /// 12; otherwise it returns false.
        /// </summary>
        public static bool CanUseLayeredWindows()
        {
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                if (!OSFeature.Feature.IsPresent(OSFeature.LayeredWindows))
                {
                    return false;
                }
                // The screen DC is taken with a null window and released right after the single
                // query, before the comparison, so no return path keeps it.
                IntPtr intPtr = NativeMethods.GetDC(IntPtr.Zero);
                int cx = NativeMethods.GetDeviceCaps(intPtr, 12);
                NativeMethods.ReleaseDC(IntPtr.Zero, intPtr);
                // For example, a query result of 8 returns false, while 16 or 32 returns true.
                if (cx < 16)
                {
                    return false;
                }
                return true;
            }
            catch
            {
                return false;
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        public static bool CanUseBalloon()
        {
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                return true;
            }
            catch
            {
                return false;
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// Bit 1 of the returned flags must be set, and the second check is then also required.
        /// </summary>
        private static bool IsThemingEnabled()
        {
            int appProperties = NativeMethods.GetThemeAppProperties();
            // Only the lowest bit (mask 1) is tested and other bits have no effect. For example,
            // flags of 6 give false and 7 passes on to the second check.
            bool nonClientAllowed = (appProperties & 1) != 0;
            // The && short-circuits, so the second native call runs only when that bit is set.
            return nonClientAllowed && NativeMethods.IsAppThemed();
        }

        /// <summary>
        /// Returns false without drawing when the theme handle cannot be opened. The HDC must be
        /// released before the Graphics is used again.
        /// </summary>
        public static bool DrawPart(Graphics graphics, Rectangle r, int part, int state)
        {
            // Each call opens and closes its own handle, so theme data is never shared between
            // draws.
            IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒼᒬᒻᒸᒵᒵᒫᒪᒻ"));
            if (hTheme == IntPtr.Zero)
            {
                return false;
            }
            IntPtr hdc = graphics.GetHdc();
            // The same rectangle is passed as both the target and the clip, so nothing is painted
            // outside r.
            NativeMethods.RECT rect = NativeMethods.RECT.FromRectangle(r);
            NativeMethods.DrawThemeBackground(hTheme, hdc, part, state, rect, rect);
            // The assert covers only ReleaseHdc; the drawing call above runs without it.
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                graphics.ReleaseHdc(hdc);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            // The theme handle is closed only after the HDC is back with the Graphics.
            NativeMethods.CloseThemeData(ref hTheme);
            return true;
        }

        /// <summary>
        /// Repeats DrawPart's steps inline instead of calling it, using its own theme class and
        /// part 2, with state 2 when focus is set and 1 otherwise.
        /// </summary>
        public static bool a(Graphics graphics, Rectangle r, bool focus)
        {
            IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒽᒻᒮᒮᒿᒲᒮᓀ"));
            if (hTheme == IntPtr.Zero)
            {
                return false;
            }
            IntPtr hdc = graphics.GetHdc();
            NativeMethods.RECT rect = NativeMethods.RECT.FromRectangle(r);
            int state;
            if (focus)
            {
                state = 2;
            }
            else
            {
                state = 1;
            }
            NativeMethods.DrawThemeBackground(hTheme, hdc, 2, state, rect, rect);
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                graphics.ReleaseHdc(hdc);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            NativeMethods.CloseThemeData(ref hTheme);
            return true;
        }

        /// <summary>
        /// Repeats the same inline steps with another theme class, again drawing part 2 in state 2
        /// when focus is set and 1 otherwise.
        /// </summary>
        public static bool a(Graphics graphics, Rectangle r, bool focus, bool hot)
        {
            IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᒾᒽᒽᒸᒷ"));
            if (hTheme == IntPtr.Zero)
            {
                return false;
            }
            IntPtr hdc = graphics.GetHdc();
            NativeMethods.RECT rect = NativeMethods.RECT.FromRectangle(r);
            int state;
            if (focus)
            {
                state = 2;
            }
            else
            {
                state = 1;
            }
            NativeMethods.DrawThemeBackground(hTheme, hdc, 2, state, rect, rect);
            new SecurityPermission(SecurityPermissionFlag.UnmanagedCode).Assert();
            try
            {
                graphics.ReleaseHdc(hdc);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            NativeMethods.CloseThemeData(ref hTheme);
            return true;
        }

        /// <summary>
        /// Focus takes priority over hot, and hot over pushed; the result is one of the states 1 to
        /// 4 for part 1.
        /// </summary>
        public static bool a(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 1;
            if (focus)
            {
                state = 4;
            }
            else if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            // For example, pushed and hot set without focus give state 3 of part 1.
            return ThemeRenderer.DrawPart(graphics, r, 1, state);
        }

        /// <summary>
        /// Same priority as the previous method, but shifted to states 5 to 8.
        /// </summary>
        public static bool b(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 5;
            if (focus)
            {
                state = 8;
            }
            else if (hot)
            {
                state = 7;
            }
            else if (pushed)
            {
                state = 6;
            }
            // For example, only pushed set gives 6, and no flag set gives 5.
            return ThemeRenderer.DrawPart(graphics, r, 1, state);
        }

        /// <summary>
        /// Two parts are drawn in the same state; the second is drawn only if the first succeeds.
        /// </summary>
        public static bool b(Graphics graphics, Rectangle r, bool pushed, bool hot)
        {
            int state;
            if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            else
            {
                state = 1;
            }
            // The states run 1 to 3 because there is no focus flag. For example, hot gives 3 for
            // both parts. When DrawPart returns false for part 3, part 9 is never attempted.
            return ThemeRenderer.DrawPart(graphics, r, 3, state) && ThemeRenderer.DrawPart(graphics, r, 9, state);
        }

        /// <summary>
        /// Focus beats hot, and hot beats pushed, giving states 1 to 4 of part 6.
        /// </summary>
        public static bool c(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 1;
            if (focus)
            {
                state = 4;
            }
            else if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            return ThemeRenderer.DrawPart(graphics, r, 6, state);
        }

        /// <summary>
        /// Uses the same priority and states 1 to 4, drawn on part 7.
        /// </summary>
        public static bool d(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 1;
            if (focus)
            {
                state = 4;
            }
            else if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            return ThemeRenderer.DrawPart(graphics, r, 7, state);
        }

        /// <summary>
        /// Same priority, shifted to states 9 to 12 of part 1.
        /// </summary>
        public static bool e(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 9;
            if (focus)
            {
                state = 12;
            }
            else if (hot)
            {
                state = 11;
            }
            else if (pushed)
            {
                state = 10;
            }
            // For example, focus and pushed both set give 12, because focus is checked first.
            return ThemeRenderer.DrawPart(graphics, r, 1, state);
        }

        /// <summary>
        /// Same priority, shifted to states 13 to 16 of part 1.
        /// </summary>
        public static bool f(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 13;
            if (focus)
            {
                state = 16;
            }
            else if (hot)
            {
                state = 15;
            }
            else if (pushed)
            {
                state = 14;
            }
            // For example, only hot set gives 15, and no flag set gives 13.
            return ThemeRenderer.DrawPart(graphics, r, 1, state);
        }

        /// <summary>
        /// Like the other two-part method, but draws parts 2 and 8. Hot beats pushed, giving 3, 2
        /// or 1, and part 8 is drawn only when part 2 succeeds.
        /// </summary>
        public static bool c(Graphics graphics, Rectangle r, bool pushed, bool hot)
        {
            int state;
            if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            else
            {
                state = 1;
            }
            return ThemeRenderer.DrawPart(graphics, r, 2, state) && ThemeRenderer.DrawPart(graphics, r, 8, state);
        }

        /// <summary>
        /// Uses the same priority and states 1 to 4, drawn on part 4.
        /// </summary>
        public static bool g(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 1;
            if (focus)
            {
                state = 4;
            }
            else if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            return ThemeRenderer.DrawPart(graphics, r, 4, state);
        }

        /// <summary>
        /// Uses the same priority and states 1 to 4, drawn on part 5. For example, pushed alone
        /// gives 2.
        /// </summary>
        public static bool h(Graphics graphics, Rectangle r, bool pushed, bool hot, bool focus)
        {
            int state = 1;
            if (focus)
            {
                state = 4;
            }
            else if (hot)
            {
                state = 3;
            }
            else if (pushed)
            {
                state = 2;
            }
            return ThemeRenderer.DrawPart(graphics, r, 5, state);
        }
    }
}
