/*
 * Draws a tooltip in its own native top-level window, optionally as a layered window that fades in
 * and carries a soft drop shadow. Show with text queues the tip: after initialDelay ms the m_Timer
 * tick calls DoAutoPop, which creates the window and re-arms the same timer for autoPopDelay, and
 * the next tick hides the tip. The parameterless and point Show overloads display the tip at once
 * at full opacity, or only move a window that is already open. The instance registers itself as an
 * application message filter, so a mouse button press or activation of the mouse-filter control's
 * top-level window hides the tip. Hide destroys the handle and removes the filter 10 ms later,
 * while Release disposes the show and fade timers and removes the filter directly.
 */
using System;
using System.Drawing;
using System.Security.Permissions;
using System.Windows.Forms;
using Janus.Windows.Schedule;

namespace Janus.Windows.Schedule
{
	internal class ToolTipWindow: NativeWindow, IMessageFilter
	{
		private const short SW_HIDE			= 0;
		private const short SW_SHOWNOACTIVATE	= 4;
		private const uint IDC_ARROW		= 32512;

		/// <summary>
		/// Requested size. A zero width means the text is measured unwrapped, and a nonzero width
		/// with zero height means the text is wrapped to that width.
		/// </summary>
		private Size _mszTipWindow		= Size.Empty;
		/// <summary>
		/// When false, DrawTipWindow draws the text without wrapping.
		/// </summary>
		public	bool m_bShowTips		= true;
		public	string	m_strTipText	= "";
		/// <summary>
		/// Size actually used for the window, set by CalcTipRect with padding included. ResetPoint
		/// and DrawInk read it.
		/// </summary>
		private Size _mszRealTipWindow	= Size.Empty;
		/// <summary>
		/// True when layered windows are available. It turns on the 4-pixel shadow margin, the
		/// fade-in and drawing through UpdateLayeredWindow.
		/// </summary>
		private	bool m_bCapture;
		private	bool m_bFade			= true;
		private Font _mFont			= null;
		private	Point m_ptLocation		= Point.Empty;
		internal Control m_hWndMouseFilter	= null;
		/// <summary>
		/// In milliseconds. A value of zero or less makes the text Show overload display the tip at
		/// once.
		/// </summary>
		private	int m_iInitialDelay		= 500;
		/// <summary>
		/// In milliseconds. A value of zero or less leaves the tip up until something else hides
		/// it.
		/// </summary>
		private int m_iAutoPopDelay		= 5000;

		/// <summary>
		/// One timer serves both the initial delay and the auto-pop period. m_bTimerTicked tells
		/// which phase a tick ends.
		/// </summary>
		private Timer m_Timer;
		private	Timer m_timerDelay;
		private Timer m_timerFade;
		/// <summary>
		/// Set once a window has been created. Hide and Release destroy the handle only when this
		/// flag is set.
		/// </summary>
		private bool m_bShown			= false;
		public	bool m_bVisible			= false;
		/// <summary>
		/// Constant alpha passed to UpdateLayeredWindow. It starts at 20, and OnFade raises it
		/// toward 255.
		/// </summary>
		private int m_iOpacity			= 20;
		private	bool m_bTimerTicked		= false;
		private	Bitmap m_bmpDark;
		private	Bitmap m_bmpLight;
		private	Bitmap m_bmpBall;
		
		// Calls from AppointmentRenderer's balloon: width, title font, title lines, show, release.
		internal void SetTipSize(Size size) { if (size.Width > 0) this.tipSize = size; }
		/// <summary>
		/// A null font is ignored, so the previous font stays in use.
		/// </summary>
		internal void SetTitleFont(Font titleFont) { if (titleFont != null) this._mFont = titleFont; }
		internal void SetTitleLines(int titleLines) { }
		internal void ShowTip(string text, Point screenLocation, Control mouseFilter) { this.Show(text, screenLocation, mouseFilter); }
		internal void ReleaseTip() { this.Release(); }

		internal ToolTipWindow() : base()
		{
			// The timers must exist before any Show, because Show calls m_Timer.Stop without a
			// null check.
			AdjustTimer();
			SecurityPermission perm = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			perm.Assert();
			try
			{
				// With the filter registered, PreFilterMessage sees the messages taken from this
				// thread's queue, so clicks anywhere in the application reach it.
				Application.AddMessageFilter(this);
			}
			catch
			{
				SecurityPermission.RevertAssert();
			}			
		}

		#region Size

		public System.Drawing.Size tipSize
		{
			get { return _mszTipWindow; }
			set
			{
				if (_mszTipWindow != value)
					_mszTipWindow = value;
			}
		}

		#endregion

		#region Bitmaps

		/// <summary>
		/// Each shadow tile bitmap is built on first use and then reused for every redraw.
		/// </summary>
		private Image m_imgGradRight
		{
			get
			{
				if (m_bmpLight == null)
					CreateRightGradient();
				return m_bmpLight;
			}
		}

		private Image m_imgGradDown
		{
			get
			{
				if (m_bmpDark == null)
					CreateDownGradient();
				return m_bmpDark;
			}
		}

		private Image m_imgBottomRight
		{
			get
			{
				if (m_bmpBall == null)
					CreateBottomRightBall();
				return m_bmpBall;
			}
		}
		
		/// <summary>
		/// Builds the 4x4 tile that starts the bottom shadow. The alpha base rises by 24 per column
		/// (8, 32, 56, 80) and each pixel loses a quarter of its base per row. For column 1 the
		/// rows get 32, 24, 16 and 8.
		/// </summary>
		private void CreateDownGradient()
		{
			Bitmap p_bmpGradient	= new Bitmap(4,4);
			
			int iAlpha			= 8;
			for (int i = 0; i < 4; i++)
			{
				for (int j = 0; j < 4; j++)
				{
					int iVar = iAlpha - ((iAlpha / 4) * j);
					
					Color color = Color.FromArgb(iVar, Color.Black);
					p_bmpGradient.SetPixel(i, j, color);
				}
				iAlpha += 24;
			}
			m_bmpDark = p_bmpGradient;
		}
		
		/// <summary>
		/// Holds the same alphas as the down tile, transposed. Alpha grows downward by 24 per row
		/// and fades to the right, so the right-edge shadow starts faintly at its top.
		/// </summary>
		private void CreateRightGradient()
		{
			Bitmap p_bmpGradient	= new Bitmap(4,4);
			int iAlpha			= 8;
			for (int i = 0; i < 4; i++)
			{
				for (int j = 3; j >= 0; j--)
				{
					int iVar = iAlpha - ((iAlpha / 4) * j);
					
					Color color = Color.FromArgb(iVar, Color.Black);
					p_bmpGradient.SetPixel(j, i, color);
				}
				iAlpha += 24;
			}
			m_bmpLight = p_bmpGradient;
		}
		
		/// <summary>
		/// Corner tile. Row 0 runs 96, 72, 48 and 24 from left to right, and each lower row starts
		/// 24 lower, so the darkest pixel sits at the top-left next to the window corner.
		/// </summary>
		private void CreateBottomRightBall()
		{
			Bitmap p_bmpGradient	= new Bitmap(4,4);
			int iAlpha			= 96;
			for (int i = 0; i < 4; i++)
			{
				for (int j = 3; j >= 0; j--)
				{
					int iVar = iAlpha - ((iAlpha / 4) * j);
					
					Color color = Color.FromArgb(iVar, Color.Black);
					p_bmpGradient.SetPixel(j, i, color);
				}
				iAlpha -= 24;
			}
			m_bmpBall = p_bmpGradient;
		}

		#endregion

		private void DrawTipWindow(Graphics p_Dc, Rectangle p_rcWindow)
		{
			StringFormat sf = new StringFormat();

			if (m_bCapture)
			{
				// With a layered window, the last 4 pixels on the right and bottom are kept for
				// the shadow, and the border and text fit in the rest.
				p_rcWindow.Width	-= 4;
				p_rcWindow.Height	-= 4;
			}

			p_rcWindow = Utilities.DrawBorder(p_Dc, SystemPens.ControlDarkDark, p_rcWindow);

			sf.Alignment		= StringAlignment.Near;
			sf.LineAlignment	= StringAlignment.Center;

			if (!m_bShowTips)
				sf.FormatFlags		|= StringFormatFlags.NoWrap;
		
			p_Dc.FillRectangle(SystemBrushes.Info, p_rcWindow);

			Brush br = new SolidBrush(SystemColors.InfoText);
			p_Dc.DrawString(m_strTipText, font, br, p_rcWindow, sf);
			br.Dispose();		

			p_rcWindow.Inflate(1,1);
			if (m_bCapture)
				DrawShadow(p_Dc, p_rcWindow);
		}

		/// <summary>
		/// Paints a 4-pixel shadow along the right and bottom edges. Each edge starts 4 pixels in
		/// from the corner with a gradient tile, then continues with a linear fill from alpha 96 to
		/// 0. The corner tile goes at the bottom-right.
		/// </summary>
		private void DrawShadow(Graphics p_Dc, Rectangle p_rcWindow)
		{
			Color color  = Color.FromArgb(96, Color.Black);
			Color color2 = Color.FromArgb(16, Color.Black);
			Color color3 = Color.FromArgb(0, Color.Black);

			Rectangle  rect2;

			// These height checks size the right edge. A window 6 pixels high gets the top tile
			// but no linear fill.
			if(p_rcWindow.Height >= 4)
			{
				rect2 = new Rectangle(p_rcWindow.Right,p_rcWindow.Top+4,4,4);
				p_Dc.DrawImageUnscaled(m_imgGradRight, rect2);
				if(p_rcWindow.Height >= 8)
				{
					rect2 = new Rectangle(p_rcWindow.Right,p_rcWindow.Top+8,4,p_rcWindow.Height-8);
					using(Brush brush = new System.Drawing.Drawing2D.LinearGradientBrush(rect2,color,color3,0f))
						p_Dc.FillRectangle(brush,rect2);
				}
			}
			if(p_rcWindow.Width >= 4)
			{
				rect2 = new Rectangle(p_rcWindow.Left+4,p_rcWindow.Bottom,4,4);
				p_Dc.DrawImageUnscaled(m_imgGradDown,rect2);

				rect2 = new Rectangle(p_rcWindow.Left+8,p_rcWindow.Bottom,p_rcWindow.Width-8,4);

				using(Brush brush = new System.Drawing.Drawing2D.LinearGradientBrush(rect2,color,color3,90))
					p_Dc.FillRectangle(brush,rect2);
			}
			rect2 = new Rectangle(p_rcWindow.Right,p_rcWindow.Bottom,4,4);
			p_Dc.DrawImageUnscaled(m_imgBottomRight,rect2);
		}

		/// <summary>
		/// Get the height and width of the tooltip from its font
		/// </summary>
		private Size CalcTipRect()
		{
			_mszRealTipWindow	= _mszTipWindow;
			// With no width set, the text is measured with a width argument of 0. ToSize
			// truncates, so a 100.4 by 13.2 result becomes 100 by 13, then 101 by 14.
			if (_mszRealTipWindow.Width == 0)
			{
				IntPtr hWnd		= IntPtr.Zero;
				// GetDC with a zero handle gives the screen device context, which is released
				// below with the same handle.
				IntPtr hDC 		= NativeMethods.GetDC(hWnd);
				Graphics dc		= Utilities.GraphicsFromHdc(hDC);

				SizeF sz		= dc.MeasureString(m_strTipText, font, 0);

				_mszRealTipWindow = sz.ToSize();
				_mszRealTipWindow.Height += 1;
				_mszRealTipWindow.Width +=1;

				dc.Dispose();
				NativeMethods.ReleaseDC(hWnd, hDC);
			}
			else
			{ // if the tooltip has width, but no height calculate the height from the width.
				if (_mszRealTipWindow.Height == 0)
				{
					IntPtr hWnd = IntPtr.Zero;
					IntPtr hDC = NativeMethods.GetDC(hWnd);
					Graphics dc = Utilities.GraphicsFromHdc(hDC);

					_mszRealTipWindow.Height = (int)dc.MeasureString(m_strTipText, font, _mszRealTipWindow.Width).Height + 1;
					dc.Dispose();
					NativeMethods.ReleaseDC(hWnd, hDC);
				}
			}

			// Padding of 6 pixels in width and 8 in height, so the 101 by 14 text above becomes a
			// 107 by 22 window.
			_mszRealTipWindow.Width += 6;
			_mszRealTipWindow.Height +=8;
			return _mszRealTipWindow;
		}

		public System.Drawing.Font font
		{
			get
			{
				if(_mFont == null)
					return System.Windows.Forms.Control.DefaultFont;
				return _mFont;
			}
			set {_mFont = value;}
		}
	
		/// <summary>
		/// Keeps the tip on the working area of the screen that holds its anchor. The tip is pushed
		/// left to fit the right edge but never past the left edge, and it moves up by its own
		/// height when it would cross the bottom. For example, anchor y 1000 with height 22 and
		/// bottom 1010 gives y 978.
		/// </summary>
		private void ResetPoint()
		{
			int right = m_ptLocation.X;
			int bottom = m_ptLocation.Y;
			
			System.Drawing.Rectangle workingArea = System.Windows.Forms.Screen.GetWorkingArea(new Point(right,bottom));

			if (right + _mszRealTipWindow.Width > workingArea.Right)
				right = workingArea.Right - _mszRealTipWindow.Width;
			if (right < workingArea.X)
				right = workingArea.X;

			if (bottom + _mszRealTipWindow.Height > workingArea.Bottom)
				bottom -= _mszRealTipWindow.Height;

			m_ptLocation.X = right;
			m_ptLocation.Y = bottom;
		}

		private void CreateTipWindow()
		{
			m_bCapture = ThemeRenderer.CanUseLayeredWindows();
		
			// The size must be computed before ResetPoint, which reads _mszRealTipWindow.
			Size szText	= CalcTipRect();
		
			ResetPoint();
			Point ptLocation = m_ptLocation;

			CreateParams cp		= new CreateParams();
			cp.X				= ptLocation.X;
			cp.Y				= ptLocation.Y;
			cp.Style			= unchecked((int)0x80000000);
			cp.Height			= szText.Height;
			cp.Width			= szText.Width;
			// With no parent, the tip is a top-level window that can extend outside the owning
			// form.
			cp.Parent			= IntPtr.Zero;
			cp.ExStyle			= 0x00000080 | 0x00000008 | 0x00000008;

			if (m_bCapture)
				cp.ExStyle		|= 0x00080000;

			CreateHandle(cp);
			
			// The window is shown without activation, so focus stays where it was.
			NativeMethods.ShowWindow(Handle, SW_SHOWNOACTIVATE);

			if (m_bCapture && m_bFade)
				m_timerFade.Start();
		}

		public void Show(string text, System.Windows.Forms.Control mouseFilter)
		{
			Point p = System.Windows.Forms.Cursor.Position;
			// Anchors the tip 16 pixels below the cursor position.
			p.Y += 16;
			Show(text, p, mouseFilter);
		}

		/// <summary>
		/// Initial Delay is the time the mouse must remain over the control before the window will show
		/// </summary>
		public int initialDelay
		{
			get { return m_iInitialDelay; }
			set { m_iInitialDelay = value; }
		}

		/// <summary>
		/// Auto pop delay is the time the window will stay on the screen
		/// </summary>
		public int autoPopDelay
		{
			get { return m_iAutoPopDelay; }
			set { m_iAutoPopDelay = value; }
		}

		public void Show(string text, Point screenLocation, System.Windows.Forms.Control mouseFilter)
		{
			// m_bVisible turns true at once, before the delay has elapsed and before any window
			// exists.
			m_bVisible		= true;
			m_Timer.Stop();
			m_hWndMouseFilter= mouseFilter;			
			m_strTipText	= text;
			m_ptLocation	= screenLocation;

			// With the defaults, the window appears 500 ms after this call and hides 5000 ms after
			// it appears.
			if (m_iInitialDelay > 0)
			{
				m_Timer.Interval	= m_iInitialDelay;
				m_Timer.Start();
			}
			else
				DoAutoPop();
		}

		private void Create()
		{
			CreateTipWindow();
			NativeMethods.SetCursor(NativeMethods.LoadCursor(IntPtr.Zero, IDC_ARROW));
			m_bShown		= true;
		}

		public void Show()
		{
			Point p = System.Windows.Forms.Cursor.Position;
			p.Y += 16;
			Show(p);
		}

		/// <summary>
		/// Immediate display with no delay timer, full opacity and no fade. An existing window is
		/// only moved, and a call with the same point is ignored.
		/// </summary>
		public void Show(Point screenLocation)
		{
			m_iOpacity		= 255;
			m_bFade			= false;
			// m_bShown stays true after Hide, so the zero handle left by DestroyHandle is what
			// sends a hidden tip back down the create path.
			if (Handle.Equals(IntPtr.Zero) || !m_bShown)
			{
				m_Timer.Stop();
				m_ptLocation = screenLocation;
				Create();
				if (m_bCapture)
					DrawInk(m_ptLocation);
			}
			else
			{
				if (screenLocation.Equals(m_ptLocation))
					return;
				m_ptLocation = screenLocation;
				NativeMethods.SetWindowPos(Handle, IntPtr.Zero, screenLocation.X, screenLocation.Y, 0, 0, 0x211 /* SWP_NOOWNERZORDER | SWP_NOACTIVATE | SWP_NOSIZE */);
				if (m_bCapture)
					DrawInk(m_ptLocation);
				// Turns fading back on for a window created later by CreateTipWindow.
				m_bFade			= true;
			}
		}

		/// <summary>
		/// Resets opacity and the phase flag, so the next Show starts a fresh delay and fade.
		/// </summary>
		internal void Hide()
		{
			m_bVisible		= false;
			
			if (m_Timer != null)
				m_Timer.Stop();
			
			m_iOpacity		= 20;
			m_bTimerTicked	= false;		

			if (m_timerFade != null)
			{
				try
				{
					m_timerFade.Stop();
				}
				catch{}
			}

			if (m_bShown)
			{
				NativeMethods.ShowWindow(Handle, SW_HIDE);
				DestroyHandle();
			}
			// Filter removal is deferred to OnDelayTimer 10 ms later. When Hide runs inside
			// PreFilterMessage, the filter therefore stays registered until that call returns.
			m_timerDelay		= new System.Windows.Forms.Timer();
			m_timerDelay.Tick	+= new EventHandler(OnDelayTimer);	
			m_timerDelay.Interval = 10;
			m_timerDelay.Start();
		}

		/// <summary>
		/// Afterwards m_Timer is null, so the instance cannot be shown again through the delayed
		/// Show overloads.
		/// </summary>
		internal void Release()
		{
			m_bVisible		= false;

			if (m_Timer != null)
			{
				m_Timer.Stop();
				if (m_Timer != null)
				{
					m_Timer.Dispose();
					m_Timer = null;
				}
			}
			
			if (m_timerFade != null)
			{
				m_timerFade.Stop();
				if (m_timerFade != null)
				{
					m_timerFade.Dispose();
					m_timerFade = null;
				}
			}

			m_iOpacity		= 20;
			m_bTimerTicked	= false;
		
			Application.RemoveMessageFilter(this);
		
			if (m_bShown)
			{
				NativeMethods.ShowWindow(Handle, SW_HIDE);
				DestroyHandle();
				if (m_timerDelay != null)
				{
					try
					{
						m_timerDelay.Stop();
						m_timerDelay.Dispose();
						m_timerDelay = null;
					}
					catch{}
				}
			}
		}

		/// <summary>
		/// Removes the message filter, then stops and disposes the current delay timer so that it
		/// fires only once.
		/// </summary>
		private void OnDelayTimer(object sender, EventArgs e)
		{
			Application.RemoveMessageFilter(this);
			if (m_timerDelay != null)
			{
				try
				{
					Timer timerDelay = m_timerDelay;
					m_timerDelay = null;
					timerDelay.Stop();
					timerDelay.Dispose();
				}
				catch {}
			}
		}

		#region IMessageFilter Members

		/// <summary>
		/// Always returns false, so every message still reaches its target and the filter only
		/// watches.
		/// </summary>
		bool IMessageFilter.PreFilterMessage(ref Message m)
		{
			switch (m.Msg)
			{
				// Hides the tip when the activation message is addressed to the mouse-filter
				// control's top-level window, or to the control itself if it has no top-level
				// control.
				case 0x0006:// WM_ACTIVATE
				{
					if (m_hWndMouseFilter != null)
					{
						// The assert covers reading TopLevelControl and Handle, and finally
						// reverts it even if either throws.
						UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
						perm.Assert();
						try
						{
							if (m_hWndMouseFilter.TopLevelControl != null)
							{
								if (m.HWnd == m_hWndMouseFilter.TopLevelControl.Handle)
									Hide();
							}
							else
							{
								if(m_hWndMouseFilter.Handle == m.HWnd)
									Hide();
							}
						}
						finally
						{
							UIPermission.RevertAssert();
						}
					}
				}
					break;

				case 0xA1:// WM_NCLBUTTONDOWN
				case 0xA4:// WM_NCRBUTTONDOWN
				case 0xA7:// WM_NCMBUTTONDOWN
				case 0x0201:// WM_LBUTTONDOWN
				case 0x0204:// WM_RBUTTONDOWN
				case 0x0207:// WM_MBUTTONDOWN
					Hide();
					break;
			}

			return false;
		}

		#endregion

		/// <summary>
		/// Handles the messages sent to the tip window itself, separately from the application-wide
		/// filter.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			switch (m.Msg)
			{
				case 0x000F:// WM_PAINT
					OnPaint(m);
					return;

				case 0x0020://WM_SETCURSOR
					NativeMethods.SetCursor(NativeMethods.LoadCursor(IntPtr.Zero, IDC_ARROW));
					return;

				case 0x0084://WM_NCHITTEST
					m.Result = new IntPtr(-1);
					return;

				// Clicks never activate the tip window.
				case 0x0021://WM_MOUSEACTIVATE
					m.Result = (IntPtr)3;//MA_NOACTIVATE
					return;	
				// A click on the tip, any WM_ACTIVATEAPP or a WM_USER plus 1 message hides it.
				case 0x001c: // WM_ACTIVATEAPP
				case 0x00A1: // WM_NCLBUTTONDOWN
				case 0x00a4: //WM_NCRBUTTONDOWN
				case 0x00a7: //WM_NCMBUTTONDOWN
				case 0x0201: // WM_LBUTTONDOWN
				case 0x0204: // WM_RBUTTONDOWN
				case 0x0207: // WM_MBUTTONDOWN
				case 0x0401: //WM_USER | 1
					Hide();
					return;
			}
			base.WndProc(ref m);
		}

		/// <summary>
		/// Renders the tip into a 32-bit ARGB bitmap and pushes it to the layered window at
		/// ptLocation with m_iOpacity as constant alpha. The GDI bitmap, memory DC and screen DC
		/// are released before returning.
		/// </summary>
		private void DrawInk(Point ptLocation)
		{
			Bitmap p_Bmp		= new Bitmap(_mszRealTipWindow.Width, _mszRealTipWindow.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
			Graphics dcImage	= Graphics.FromImage(p_Bmp);

			Rectangle rect =  new Rectangle(0, 0, _mszRealTipWindow.Width, _mszRealTipWindow.Height);
			DrawTipWindow(dcImage, rect);

			IntPtr desktop						= NativeMethods.GetDC(IntPtr.Zero);
			IntPtr dcMemory 					= NativeMethods.CreateCompatibleDC(desktop);
			IntPtr hBitmap						= p_Bmp.GetHbitmap(Color.FromArgb(0));
			IntPtr hOldFont						= NativeMethods.SelectObject(dcMemory, hBitmap);

			NativeMethods.POINT topLoc	= new NativeMethods.POINT();
			topLoc.x		= ptLocation.X;
			topLoc.y		= ptLocation.Y;
			NativeMethods.POINT botLoc	= new NativeMethods.POINT();
			botLoc.x		= 0;
			botLoc.y		= 0;
			NativeMethods.SIZE tipSize	= new NativeMethods.SIZE();
			tipSize.cx		= _mszRealTipWindow.Width;
			tipSize.cy		= _mszRealTipWindow.Height;
			NativeMethods.BLENDFUNCTION blend					= new NativeMethods.BLENDFUNCTION();
			blend.BlendOp							= 0;
			blend.SourceConstantAlpha							= (byte)m_iOpacity;
			blend.BlendFlags							= 0;
			blend.AlphaFormat							= 1;
			NativeMethods.UpdateLayeredWindow(Handle, desktop, ref topLoc, ref tipSize, dcMemory, ref botLoc, 0, ref blend, 0x2);

			NativeMethods.SelectObject(dcMemory, hOldFont);
			NativeMethods.ReleaseDC(IntPtr.Zero, desktop);
			NativeMethods.DeleteObject(hBitmap);
			NativeMethods.DeleteDC(dcMemory);

			dcImage.Dispose();
			p_Bmp.Dispose();
		}

		/// <summary>
		/// Non-layered path. Draws off-screen into a bitmap the size of the window rectangle, then
		/// copies it in one step between BeginPaint and EndPaint.
		/// </summary>
		protected void OnPaint(System.Windows.Forms.Message m)
		{
			NativeMethods.PAINTSTRUCT ps			= new NativeMethods.PAINTSTRUCT();
			IntPtr dcPaint		= NativeMethods.BeginPaint(m.HWnd, ref ps);
			
			NativeMethods.WINDOWRECT wrect		= new NativeMethods.WINDOWRECT();
			NativeMethods.GetWindowRect(m.HWnd, ref wrect);

			Rectangle rect =  new Rectangle(0, 0, wrect.right - wrect.left, wrect.bottom - wrect.top);

			Graphics dc			= Utilities.GraphicsFromHdc(dcPaint);
			Bitmap p_Bmp		= new Bitmap(rect.Width, rect.Height);
			Graphics dcImage	= Graphics.FromImage(p_Bmp);
			DrawTipWindow(dcImage, rect);
			dc.DrawImageUnscaled(p_Bmp, 0, 0);
			dcImage.Dispose();
			p_Bmp.Dispose();

			dc.Dispose();
			NativeMethods.EndPaint(m.HWnd, ref ps);
		}

		/// <summary>
		/// m_Timer gets its interval from Show or DoAutoPop each time it is used. Only the fade
		/// interval is fixed, at 70 ms.
		/// </summary>
		private void AdjustTimer()
		{
			m_Timer		= new System.Windows.Forms.Timer();
			m_Timer.Tick	+= new EventHandler(this.OnAutoPop);
			
			m_timerFade		= new System.Windows.Forms.Timer();
			m_timerFade.Interval = 70;
			m_timerFade.Tick	+= new EventHandler(this.OnFade);
		}

		/// <summary>
		/// Opacity goes 20, 100, 180, then 255 on the third tick, where the timer stops, so the
		/// fade-in takes about 210 ms. Each step redraws through DrawInk.
		/// </summary>
		private void OnFade(object sender, EventArgs e)
		{
			if (m_iOpacity + 80 < 255)
				m_iOpacity += 80;
			else
				m_iOpacity = 255;
			DrawInk(m_ptLocation);
			if (m_iOpacity >= 255)
				m_timerFade.Stop();
		}

		/// <summary>
		/// Stops the timer first, so a delay tick does not repeat. DoAutoPop restarts it for the
		/// auto-pop phase.
		/// </summary>
		private void OnAutoPop(object sender, EventArgs e)
		{
			if(m_Timer != null)
				m_Timer.Stop();
			DoAutoPop();
		}

		/// <summary>
		/// The first call after a Show creates the window, and the next call, once m_bTimerTicked
		/// is set, hides it. With an autoPopDelay of zero the flag is never set, so no second tick
		/// comes.
		/// </summary>
		private void DoAutoPop()
		{
			if (!m_bTimerTicked)
			{
				Create();
				if (autoPopDelay > 0)
				{
					m_Timer.Interval	= autoPopDelay;
					m_bTimerTicked		= true;
					m_Timer.Start();
				}
				return;
			}

			Hide();
		}
	}
}
