/*
 * Shows a borderless, top-most popup with text near the mouse and takes it down again.
 * Display(string, …) stores the text and position and starts tVisible. Its first tick creates the
 * window and, when HideTime is positive, rearms the same timer so the next tick hides it. Creating
 * the window measures the text, keeps the box inside the screen's working area and creates the
 * native handle. Where layered windows are supported, the box is drawn through UpdateLayeredWindow
 * with a soft shadow and a whole-window alpha that tTransition raises in steps. An
 * application-wide message filter and the window's own WndProc hide the tip on mouse clicks and
 * activation changes.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.TimeLine
{
    internal class ToolTipWindow : NativeWindow, IMessageFilter
    {
        /// <summary>
        /// unchecked is required because 0x80000000 is larger than int.MaxValue.
        /// </summary>
        private const int WS_POPUP = unchecked((int)0x80000000);
        private const int WS_EX_TOPMOST = 0x00000008;
        private const int WS_EX_TOOLWINDOW = 0x00000080;
        private const int WS_EX_LAYERED = 0x00080000;
        private const int SWP_NOSIZE = 0x0001;
        private const int SWP_NOACTIVATE = 0x0010;
        private const int SWP_NOOWNERZORDER = 0x0200;

        // Fields
        private Bitmap bottomLeft;
        private Bitmap bottomRight;
        /// <summary>
        /// Requested size before padding. A width of 0 measures the text freely; a width with
        /// height 0 wraps the text to that width and measures only the height.
        /// </summary>
        private Size computedSize = Size.Empty;
        public bool WordWrap = true;
        private Font font = null;
        private Bitmap inversedCorner;
        /// <summary>
        /// Refreshed from OSFeature each time a window is created; it decides both the shadow and
        /// the alpha-mask drawing path.
        /// </summary>
        private bool IsLayered;
        /// <summary>
        /// Set once CreateAndShowOpaqueBox has run. Hide and PopFully hide and destroy the handle
        /// only when it is set.
        /// </summary>
        private bool justActivated;
        /// <summary>
        /// Final window size with padding, written by calculateContentSize and read by setPosition
        /// and createAlphaMask.
        /// </summary>
        private Size Size = Size.Empty;
        /// <summary>
        /// When true, a newly created layered window fades in through tTransition instead of
        /// appearing at once.
        /// </summary>
        private bool slowTransition = true;
        private Timer tHide;
        private Timer tTransition;
        /// <summary>
        /// Serves two phases: first the ShowTime delay before showing, then the HideTime delay
        /// before hiding.
        /// </summary>
        private Timer tVisible;
        public string Text = "";
        private Point visiblePos = Point.Empty;
        /// <summary>
        /// Offset from the mouse the TimeLine sets before Display(string, Control), which places
        /// the tip 16 pixels below the cursor.
        /// </summary>
        internal Size ToolTipMousePos = Size.Empty;
        /// <summary>
        /// A WM_ACTIVATE for this control's top-level window, or for the control itself when it has
        /// none, hides the tip.
        /// </summary>
        internal Control WatchedControl = null;
        public bool WatchMouse = false;
        /// <summary>
        /// False means the next tVisible tick shows the tip; true means it hides it.
        /// </summary>
        private bool watchVisible = false;
        /// <summary>
        /// Milliseconds: a 500 ms delay before showing and 5000 ms on screen.
        /// </summary>
        private int watchVisibleT1 = 500;
        private int watchVisibleT2 = 5000;

        /// <summary>
        /// Registers the message filter at once, with unmanaged-code permission asserted only
        /// around the call and reverted in finally.
        /// </summary>
        internal ToolTipWindow()
        {
            this.InitializeComponents();
            SecurityPermission permission1 = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            permission1.Assert();
            try
            {
                Application.AddMessageFilter(this);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        // Properties
        public Size BackSize
        {
            get { return this.computedSize; }
            set
            {
                if (this.computedSize != value)
                {
                    this.computedSize = value;
                }
            }
        }

        /// <summary>
        /// The corner masks are built on first use and reused for every later draw.
        /// </summary>
        private Image InverseBottomLeftCorner
        {
            get
            {
                if (this.bottomLeft == null)
                {
                    this.createInverseBottomLeftCornerMaskBitmap();
                }
                return this.bottomLeft;
            }
        }

        private Image InverseBottomRightCorner
        {
            get
            {
                if (this.bottomRight == null)
                {
                    this.createInverseBottomRightCornerMaskBitmap();
                }
                return this.bottomRight;
            }
        }

        private Image NormalCorner
        {
            get
            {
                if (this.inversedCorner == null)
                {
                    this.createInverseTopLeftCornerMaskBitmap();
                }
                return this.inversedCorner;
            }
        }

        public Font TooltipFont 
        {
            // Falls back to Control.DefaultFont while no font has been set.
            get { return font ?? Control.DefaultFont; }
            set { font = value; }
        }

        // Methods
        private void drawBackground(Graphics gfx, Rectangle bounds)
        {
            StringFormat format = new StringFormat();
            // In layered mode the box gives up 4 pixels on the right and bottom for the shadow
            // drawn afterwards.
            if (this.IsLayered)
            {
                bounds.Width -= 4;
                bounds.Height -= 4;
            }

            // The border is drawn on bounds, and the rectangle it returns is used for the fill and
            // the text.
            bounds = Utilities.DrawRectangleBorder(gfx, SystemPens.ControlDarkDark, bounds);
            format.Alignment = StringAlignment.Near;
            format.LineAlignment = StringAlignment.Center;
            if (!this.WordWrap)
                format.FormatFlags |= StringFormatFlags.NoWrap;

            gfx.FillRectangle(SystemBrushes.Info, bounds);
            Brush textBrush = new SolidBrush(SystemColors.InfoText);
            gfx.DrawString(this.Text, this.TooltipFont, textBrush, bounds, format);
            textBrush.Dispose();

            // Grows the returned rectangle by one pixel on each side before the shadow is drawn
            // along its right and bottom edges.
            bounds.Inflate(1, 1);
            if (this.IsLayered)
                this.createBottomBackground(gfx, bounds);
        }

        private void createBottomBackground(Graphics gfx, Rectangle bounds)
        {
            // Shadow strips fade from black at alpha 96 next to the box to fully transparent.
            Color backgroundColor = Color.FromArgb(96, Color.Black);
            Color transparentColor = Color.FromArgb(0, Color.Black);

            if (bounds.Height >= 4)
            {
                Rectangle rectangle;

                // The mask capping the top of the right strip has row alphas rising downward (8,
                // 32, 56, 80), so the shadow fades in from the top.
                rectangle = new Rectangle(bounds.Right, bounds.Top + 4, 4, 4);
                gfx.DrawImageUnscaled(this.InverseBottomRightCorner, rectangle);
                if (bounds.Height >= 8)
                {
                    // An angle of 0 runs the gradient left to right, darkest against the box. For
                    // a box 30 pixels high, the strip is 22 pixels tall from Top + 8.
                    rectangle = new Rectangle(bounds.Right, bounds.Top + 8, 4, bounds.Height - 8);
                    Brush backgroundRightEdgeBrush = new LinearGradientBrush(rectangle,
                                                                                        backgroundColor, transparentColor,
                                                                                        0.0F);
                    gfx.FillRectangle(backgroundRightEdgeBrush, rectangle);
                    backgroundRightEdgeBrush.Dispose();
                }
            }

            if (bounds.Width >= 4)
            {
                // The bottom strip starts 4 pixels in, capped by the mask whose column alphas rise
                // left to right (8, 32, 56, 80).
                Rectangle rectangle = new Rectangle(bounds.Left + 4, bounds.Bottom, 4, 4);
                gfx.DrawImageUnscaled(this.NormalCorner, rectangle);

                if (bounds.Width > 8)
                {
                    rectangle = new Rectangle(bounds.Left + 8, bounds.Bottom, bounds.Width - 8, 4);
                    // An angle of 90 runs the gradient top to bottom.
                    Brush backgroundBottomEdgeBrush = new LinearGradientBrush(rectangle, backgroundColor,
                                                                                        transparentColor, 90.0F);
                    gfx.FillRectangle(backgroundBottomEdgeBrush, rectangle);
                    backgroundBottomEdgeBrush.Dispose();
                }
            }

            // The outer corner mask starts at alpha 96 in its top-left pixel and falls to 6 in its
            // bottom-right pixel.
            Rectangle r = new Rectangle(bounds.Right, bounds.Bottom, 4, 4);
            gfx.DrawImageUnscaled(this.InverseBottomLeftCorner, r);
        }

        /// <summary>
        /// Measures on a screen device context that is released right after use. Worked case: with
        /// BackSize empty and text measuring 100×14, the size becomes 101×15 and then 107×23 after
        /// padding.
        /// </summary>
        private Size calculateContentSize()
        {
            this.Size = this.BackSize;
            if (this.Size.Width == 0)
            {
                IntPtr windowHandle = NativeMethods.GetDC(IntPtr.Zero);

                Graphics gfx = Utilities.GraphicsFromHdc(windowHandle);

                this.Size = gfx.MeasureString(this.Text, this.TooltipFont, 0).ToSize();
                this.Size.Height++;
                this.Size.Width++;
                gfx.Dispose();
                NativeMethods.ReleaseDC(IntPtr.Zero, windowHandle);
            }
            else if (this.Size.Height == 0)
            {
                IntPtr windowHandle = NativeMethods.GetDC(IntPtr.Zero);
                Graphics gfx = Utilities.GraphicsFromHdc(windowHandle);
                this.Size.Height = (int)gfx.MeasureString(this.Text, this.TooltipFont, this.Size.Width).Height + 1;
                gfx.Dispose();
                NativeMethods.ReleaseDC(IntPtr.Zero, windowHandle);
            }
            this.Size.Width += 6;
            this.Size.Height += 8;
            return this.Size;
        }

        /// <summary>
        /// Keeps the box inside the working area of the screen under the anchor point. Horizontal
        /// overflow is clamped, but bottom overflow moves the box above the anchor: with the bottom
        /// at 1040, y = 1030 and height 23, y becomes 1007.
        /// </summary>
        private void setPosition()
        {
            int x = this.visiblePos.X;
            int y = this.visiblePos.Y;
            Rectangle workingArea = Screen.GetWorkingArea(new Point(x, y));

            if (x + this.Size.Width > workingArea.Right)
                x = workingArea.Right - this.Size.Width;
            if (x < workingArea.X)
                x = workingArea.X;
            if (y + this.Size.Height > workingArea.Bottom)
                y -= this.Size.Height;

            this.visiblePos.X = x;
            this.visiblePos.Y = y;
        }

        /// <summary>
        /// Row alpha starts at 96 and drops by 24 per row. Within a row, alpha falls by a quarter
        /// of that value per column: row 0 is 96, 72, 48, 24 and row 3 ends at 6.
        /// </summary>
        private void createInverseBottomLeftCornerMaskBitmap()
        {
            Bitmap image = new Bitmap(4, 4);

            int alpha = 96;
            for (int y = 0; y < 4; y++)
            {
                for (int x = 3; x >= 0; x--)
                {
                    int step = alpha - (alpha / 4) * x;
                    Color color = Color.FromArgb(step, Color.Black);

                    image.SetPixel(x, y, color);
                }
                alpha = alpha - 24;
            }
            this.bottomLeft = image;
        }

        /// <summary>
        /// Row alpha starts at 8 and grows by 24 per row; within a row it falls by a quarter per
        /// column, so row 3 runs 80, 60, 40, 20.
        /// </summary>
        private void createInverseBottomRightCornerMaskBitmap()
        {
            Bitmap image = new Bitmap(4, 4);

            int alpha = 8;
            for (int y = 0; y < 4; y++)
            {
                for (int x = 3; x >= 0; x--)
                {
                    int step = alpha - (alpha / 4) * x;
                    Color color = Color.FromArgb(step, Color.Black);

                    image.SetPixel(x, y, color);
                }
                alpha = alpha + 24;
            }
            this.bottomRight = image;
        }

        /// <summary>
        /// The same ramp as the right-edge cap but turned: alpha grows per column (8, 32, 56, 80)
        /// and falls down each column.
        /// </summary>
        private void createInverseTopLeftCornerMaskBitmap()
        {
            Bitmap image = new Bitmap(4, 4);

            int alpha = 8;
            for (int x = 0; x < 4; x++)
            {
                for (int y = 0; y < 4; y++)
                {
                    int step = alpha - (alpha / 4) * y;
                    Color color = Color.FromArgb(step, Color.Black);

                    image.SetPixel(x, y, color);
                }
                alpha = alpha + 24;
            }
            this.inversedCorner = image;
        }

        /// <summary>
        /// Size must be computed before setPosition, which clamps using it. The handle is then
        /// created at the clamped point.
        /// </summary>
        private void createOpaqueWindow()
        {
            this.IsLayered =
                OSFeature.Feature.IsPresent(OSFeature.LayeredWindows);

            Size requiredSize = this.calculateContentSize();
            this.setPosition();

            Point point = this.visiblePos;

            CreateParams cp = new CreateParams();

            cp.X = point.X;
            cp.Y = point.Y;
            cp.Height = requiredSize.Height;
            cp.Width = requiredSize.Width;
            cp.Parent = IntPtr.Zero;
            cp.Style = WS_POPUP;
            // A tool window stays off the taskbar, and topmost keeps it above other windows;
            // layered is added only where supported.
            cp.ExStyle = WS_EX_TOOLWINDOW | WS_EX_TOPMOST;
            if (this.IsLayered)
            {
                cp.ExStyle += WS_EX_LAYERED;
            }
            CreateHandle(cp);

            NativeMethods.ShowWindow(this.Handle, (short)4);

            // A layered window shows nothing until createAlphaMask runs. With the fade, the first
            // frame comes on the first 70 ms tick at alpha 100; otherwise it is drawn once at the
            // current alpha.
            if (this.IsLayered && this.slowTransition)
            {
                this.tTransition.Start();
            }
            else if (this.IsLayered)
            {
                this.createAlphaMask(this.visiblePos);
            }
        }

        /// <summary>
        /// Disposing a pending tHide stops a queued filter removal from undoing this showing.
        /// Removing and then adding keeps a single registration, since the constructor already
        /// added one.
        /// </summary>
        private void watchMessages()
        {
            if (this.tHide != null)
            {
                this.tHide.Dispose();
                this.tHide = null;
            }
            SecurityPermission permission1 = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            permission1.Assert();
            try
            {
                Application.RemoveMessageFilter(this);
                Application.AddMessageFilter(this);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// Anchors the tip 16 pixels below the cursor.
        /// </summary>
        public void Display(string str, Control ctrl)
        {
            Point point = Cursor.Position;
            point.Y += 16;
            this.Display(str, point, ctrl);
        }

        /// <summary>
        /// Delay in milliseconds before showing; 0 or less shows at once.
        /// </summary>
        public int ShowTime
        {
            get { return this.watchVisibleT1; }
            set { this.watchVisibleT1 = value; }
        }

        /// <summary>
        /// Time in milliseconds the tip stays up; 0 or less leaves it up until something else hides
        /// it.
        /// </summary>
        public int HideTime
        {
            get { return this.watchVisibleT2; }
            set { this.watchVisibleT2 = value; }
        }

        /// <summary>
        /// Stopping tVisible first restarts the delay, so repeated calls while the mouse moves
        /// postpone showing.
        /// </summary>
        public void Display(string str, Point pt, Control ctrl)
        {
            this.WatchMouse = true;
            this.tVisible.Stop();

            this.WatchedControl = ctrl;

            this.Text = str;
            this.visiblePos = pt;

            if (this.watchVisibleT1 > 0)
            {
                this.tVisible.Interval = this.watchVisibleT1;
                this.tVisible.Start();
            }
            else
                this.ShowOrHide();
        }

        /// <summary>
        /// The filter is in place before the window exists, so clicks while it is up are seen.
        /// </summary>
        private void CreateAndShowOpaqueBox()
        {
            this.watchMessages();
            createOpaqueWindow();
            //Shows the standard arrow cursor
            NativeMethods.SetCursor(NativeMethods.LoadCursor(IntPtr.Zero, 32512u));
            this.justActivated = true;
        }

        /// <summary>
        /// Shows at the cursor at once, without delay or fade.
        /// </summary>
        public void Display()
        {
            Point point = Cursor.Position;
            point.Y += 16;
            this.Display(point);
        }

        public void Display(Point pt)
        {
            // Full opacity, since this path skips the fade.
            transitionAlpha = 1 * OPAQUE_STEP;

            this.slowTransition = false;

            // A new window is created when there is no handle or none was created before.
            // Otherwise the existing window is only moved.
            if (this.Handle.Equals(IntPtr.Zero) || !this.justActivated)
            {
                this.tVisible.Stop();
                this.visiblePos = pt;
                this.CreateAndShowOpaqueBox();
            }
            else
            {
                //We don't need to update anything if the new position is identical to the old one
                if(pt.Equals(this.visiblePos))
                    return;
                
                this.visiblePos = pt;
                // Moves only; the size stays, and the window is neither activated nor reordered.
                NativeMethods.SetWindowPos(this.Handle, IntPtr.Zero, pt.X, pt.Y, 0, 0, SWP_NOSIZE | SWP_NOACTIVATE | SWP_NOOWNERZORDER);
                if (this.IsLayered)//if layers are present, we set the opacity
                    this.createAlphaMask(this.visiblePos);
                // Later timer-driven creations fade in again.
                this.slowTransition = true;
            }
        }

        /// <summary>
        /// Resets the alpha to 20 and watchVisible to false so the next showing starts a fresh
        /// delay and fade.
        /// </summary>
        internal void Hide()
        {
            this.WatchMouse = false;

            if (this.tVisible != null)
                this.tVisible.Stop();

            this.transitionAlpha = 20;
            this.watchVisible = false;

            if (this.tTransition != null)
            {
                try
                {
                    this.tTransition.Stop();
                }
                catch { }
            }

            if (this.justActivated)
            {
                NativeMethods.ShowWindow(this.Handle, (short)0);
                this.DestroyHandle();
            }

            //The message filter is removed shortly afterwards by a timer.
            if (this.tHide != null)
                this.tHide.Dispose();
            this.tHide = new Timer();
            this.tHide.Tick += new EventHandler(this.TimerTick2);
            this.tHide.Interval = 10;
            this.tHide.Start();
        }

        /// <summary>
        /// Unlike Hide, disposes tVisible and tTransition and removes the message filter at once
        /// rather than through tHide.
        /// </summary>
        internal void PopFully()
        {
            this.WatchMouse = false;

            if (this.tVisible != null)
            {
                this.tVisible.Stop();

                if (this.tVisible != null)
                {
                    this.tVisible.Dispose();
                    this.tVisible = null;
                }
            }

            if (this.tTransition != null)
            {
                this.tTransition.Stop();
              
                if (this.tTransition != null)
                {
                    this.tTransition.Dispose();
                    this.tTransition = null;
                }
            }

            this.transitionAlpha = 20;
            this.watchVisible = false;

            if (this.justActivated)
            {
                NativeMethods.ShowWindow(this.Handle, (short)0);
                this.DestroyHandle();

                Application.RemoveMessageFilter(this);

                if (this.tHide != null)
                {
                    try
                    {
                        this.tHide.Stop();
                        this.tHide.Dispose();
                        this.tHide = null;
                    }
                    catch { }
                }
            }
        }

        /// <summary>
        /// Runs once: it removes the filter and disposes its own timer.
        /// </summary>
        private void TimerTick2(object Sender, EventArgs E)
        {
            Application.RemoveMessageFilter(this);

            if (this.tHide != null)
            {
                try
                {
                    this.tHide.Stop();
                    this.tHide.Dispose();
                    this.tHide = null;
                }
                catch { }
            }
        }
        
        /// <summary>
        /// Returns false in every case, so the filtered messages still reach their windows.
        /// </summary>
        public bool PreFilterMessage(ref Message m)
        {
            switch (m.Msg)
            {
                case 0x06:
                    //WM_ACTIVATE:
                    if (this.WatchedControl != null)
                    {
                        UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
                        perm.Assert();
                        try
                        {
                            if (this.WatchedControl.TopLevelControl != null)
                            {
                                if (m.HWnd == this.WatchedControl.TopLevelControl.Handle)
                                    this.Hide();
                            }
                            else if (this.WatchedControl.Handle == m.HWnd)
                                this.Hide();
                        }
                        finally
                        {
                            CodeAccessPermission.RevertAssert();
                        }
                    }
                    break;

                //Any mouse click dismisses the tooltip
                case 0xA1: // WM_NCLBUTTONDOWN
                case 0xA4: // WM_NCRBUTTONDOWN
                case 0xA7: // WM_NCMBUTTONDOWN
                case 0x201: // WM_LBUTTONDOWN
                case 0x204: // WM_RBUTTONDOWN
                case 0x207: // WM_MBUTTONDOWN
                    Hide();
                    break;
            }
            return false;
        }

        /// <summary>
        /// The same click messages arriving at the tip window itself, plus the activation-change
        /// and 0x0401 messages, hide it.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            switch (m.Msg)
            {
                case 0x001C: //WM_ACTIVATEAPP
                case 0x00A1:
                case 0x00A4:
                case 0x00A7:
                case 0x0201:
                case 0x0204:
                case 0x0207:
                case 0x0401:
                    this.Hide();
                    return;

                case 0x0084: //WM_NCHITTEST
                    m.Result = new IntPtr(-1); //HTTRANSPARENT
                    return;
                case 0x0021: //MouseActivate
                    m.Result = (IntPtr)3; //NOACTIVATE
                    return;
                
                case 0x000f: //PAINT
                    OnPaintMessage(m);
                    return;
                case 0x0020: // SETCURSOR
                    NativeMethods.SetCursor(NativeMethods.LoadCursor(IntPtr.Zero, 32512u));
                    return;
                default:
                    break;
            }

            base.WndProc(ref m);
        }

        /// <summary>
        /// Whole-window alpha used by createAlphaMask; starts at 20 and is raised by
        /// TransitionTimerTick.
        /// </summary>
        private byte transitionAlpha = 0x14;
        private const byte OPAQUE_STEP = 0xFF;

        /// <summary>
        /// Draws the box into a 32-bit ARGB bitmap, selects it into a memory DC compatible with the
        /// screen, and passes it to UpdateLayeredWindow. Per-pixel alpha keeps the shadow soft, and
        /// transitionAlpha scales the whole window. This is the drawing path when IsLayered is set.
        /// </summary>
        private void createAlphaMask(Point pt)
        {
            Bitmap image = new Bitmap(this.Size.Width, this.Size.Height, PixelFormat.Format32bppArgb);
            Graphics gfx = Graphics.FromImage(image);
            
            Rectangle rectangle = new Rectangle(0, 0, this.Size.Width, this.Size.Height);

            this.drawBackground(gfx, rectangle);

            IntPtr windowHandle = NativeMethods.GetDC(IntPtr.Zero);
            IntPtr memHandle = NativeMethods.CreateCompatibleDC(windowHandle);
            IntPtr bitmapHandle = image.GetHbitmap(Color.FromArgb(0));
            IntPtr bitmapHandleOld = NativeMethods.SelectObject(memHandle, bitmapHandle);

            NativeMethods.POINTSTRUCT windowPosition;
            windowPosition.x = pt.X;
            windowPosition.y = pt.Y;

            NativeMethods.POINTSTRUCT graphicsPosition;
            graphicsPosition.x = 0;
            graphicsPosition.y = 0;

            NativeMethods.SIZE windowSize;
            windowSize.cx = this.Size.Width;
            windowSize.cy = this.Size.Height;

            NativeMethods.BLENDFUNCTION blendData;
            blendData = new NativeMethods.BLENDFUNCTION();
            blendData.BlendOp = 0;
            blendData.SourceConstantAlpha = this.transitionAlpha;
            blendData.BlendFlags = 0;
            blendData.AlphaFormat = 1;

            NativeMethods.UpdateLayeredWindow(this.Handle, windowHandle, ref windowPosition, ref windowSize, memHandle, ref graphicsPosition, 0, ref blendData, 2);

            // The old object is selected back before the bitmap is deleted, then the DCs, graphics
            // and image are released.
            NativeMethods.SelectObject(memHandle, bitmapHandleOld);
            NativeMethods.ReleaseDC(IntPtr.Zero, windowHandle);
            NativeMethods.DeleteObject(bitmapHandle);
            NativeMethods.DeleteDC(memHandle);
            gfx.Dispose();
            image.Dispose();
        }
        /// <summary>
        /// Draws into an off-screen bitmap the size of the window rectangle and copies it in one
        /// step between BeginPaint and EndPaint.
        /// </summary>
        protected void OnPaintMessage(Message m)
        {
            NativeMethods.PAINTSTRUCT ps;

            ps = new NativeMethods.PAINTSTRUCT();
            IntPtr hdc = NativeMethods.BeginPaint(m.HWnd, ref ps);

            NativeMethods.RECT rc;
            rc = new NativeMethods.RECT();

            NativeMethods.GetWindowRect(m.HWnd, ref rc);

            Rectangle rectangle = new Rectangle(0, 0, rc.right - rc.left, rc.bottom - rc.top);
            Graphics gfx = Utilities.GraphicsFromHdc(hdc);
            Bitmap image = new Bitmap(rectangle.Width, rectangle.Height);
            Graphics gfxImage = Graphics.FromImage(image);

            this.drawBackground(gfxImage, rectangle);

            gfx.DrawImageUnscaled(image, 0, 0);
            gfxImage.Dispose();
            image.Dispose();
            gfx.Dispose();

            NativeMethods.EndPaint(m.HWnd, ref ps);
        }

        private void InitializeComponents()
        {
            this.tVisible = new Timer();
            this.tVisible.Tick += new EventHandler(this.TimerTick1);
            this.tTransition = new Timer();
            // A 70 ms step for the fade-in.
            this.tTransition.Interval = 70;
            this.tTransition.Tick += new EventHandler(this.TransitionTimerTick);
        }

        /// <summary>
        /// Adds 80 per tick and caps at 255: from 20, the ticks give 100, 180 and then 255 (since
        /// 260 would overflow), and the timer stops after the frame drawn at 255.
        /// </summary>
        private void TransitionTimerTick(object Sender, EventArgs E)
        {
            if (this.transitionAlpha + 80 < OPAQUE_STEP)
            {
                this.transitionAlpha += 80;
            }
            else
            {
                this.transitionAlpha = OPAQUE_STEP;
            }

            this.createAlphaMask(this.visiblePos);
            if(this.transitionAlpha >= OPAQUE_STEP)
                this.tTransition.Stop();
        }

        /// <summary>
        /// Stopping first keeps each phase to a single tick, since ShowOrHide restarts the timer
        /// itself when it is needed.
        /// </summary>
        private void TimerTick1(object Sender, EventArgs E)
        {
            if (this.tVisible != null)
                this.tVisible.Stop();

            this.ShowOrHide();
        }

        /// <summary>
        /// The first call creates and shows the window and, when HideTime is positive, rearms
        /// tVisible for that long. The next call hides it.
        /// </summary>
        private void ShowOrHide()
        {
            if (!this.watchVisible)
            {
                this.CreateAndShowOpaqueBox();
                if (this.watchVisibleT2 > 0)
                {
                    this.tVisible.Interval = this.HideTime;
                    this.watchVisible = true;
                    this.tVisible.Start();
                }
            }
            else
            {
                this.Hide();
            }
        }
    }
}
