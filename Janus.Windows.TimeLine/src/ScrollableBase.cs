/*
 * Provides a Control with its own horizontal and vertical scroll bars, a configurable border, and
 * an inner content rectangle that subclasses lay out into. Property setters such as BorderStyle,
 * VisualStyle, ThemedAreas, RightToLeft and the Show* flags all funnel into PerformMetrics.
 * PerformMetrics computes the border width through SetPixels, decides bar visibility from the
 * policies and the subclass requests, positions the bars, and calls OnClientResize when the inner
 * rectangle changes. Bar events and mouse-wheel messages are turned into integer codes passed to
 * OnScrollBarScroll and into virtual hooks for subclasses. ClientRectangle and ClientSize hide the
 * Control members so that they report the inner area.
 */
using System;
using System.Reflection;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

namespace Janus.Windows.TimeLine
{
	[ToolboxItem(false), EditorBrowsable(EditorBrowsableState.Advanced)]
	public class ScrollableBase : Control
	{
		/// <summary>
		/// Horizontal bar with find buttons; it sits inside pnlScrollBarHorizontal rather than
		/// directly on the control.
		/// </summary>
		private ScrollBarControl sbrMain;
		/// <summary>
		/// Strip along the bottom edge that hosts sbrMain and leaves room for the corner beside the
		/// vertical bar.
		/// </summary>
		internal Panel pnlScrollBarHorizontal;
		private ScrollBarControl sbrVertical;
		/// <summary>
		/// Inner content area, which is the base client area minus the border and the visible bars;
		/// only PerformMetrics writes it.
		/// </summary>
		private Rectangle m_ClientRectangle;
		/// <summary>
		/// Border thickness from SetPixels, from 0 to 2, removed from each side of the client area.
		/// </summary>
		internal int m_Pixels;
		internal ScrollBarStyle m_ScrollBarAppearance;
		private bool m_FindEnabled = false;
		/// <summary>
		/// sbrMain's value when the last horizontal scroll started, or -1 before any.
		/// </summary>
		internal int m_ScrollStartValue = -1;
		private BorderStyle m_BorderStyle = Janus.Windows.TimeLine.BorderStyle.SunkenLight3D;
		/// <summary>
		/// m_b*Visible hold what PerformMetrics decided; m_bShow* below hold the subclass requests
		/// that content overflows.
		/// </summary>
		private bool m_bHorizontalScrollVisible = false;
		private bool m_bVerticalScrollVisible = false;
		private int m_Margin = 0;
		internal TimeLineVisualStyleAreas areasStyle = null;
		private VisualStyle m_VisualStyle = Janus.Windows.TimeLine.VisualStyle.Standard;
		private bool m_bShowVerticalScroll = false;
		private bool m_bShowHorizontalScroll = false;
		private ScrollBars m_ScrollBars = ScrollBars.Automatic;
		private VerticalScrollBar m_VerticalScrollBar = Janus.Windows.TimeLine.VerticalScrollBar.Automatic;
		private HorizontalScrollBar m_HorizontalScrollBar = Janus.Windows.TimeLine.HorizontalScrollBar.Automatic;
		private Color m_FlatBorderColor = SystemColors.ControlDark;
		private MouseWheelBehavior m_MouseWheelBehavior = Janus.Windows.TimeLine.MouseWheelBehavior.Automatic;
		/// <summary>
		/// Set by OnMouseWheel to record whether the last wheel step moved the horizontal bar.
		/// </summary>
		internal bool m_HorizontalScrolling = false;
		private ThemedArea m_ThemedArea = ThemedArea.All;

		/// <summary>
		/// The bars exist before PerformMetrics runs, so the first layout can position them;
		/// earlier calls return at its null guard.
		/// </summary>
		public ScrollableBase()
		{
			this.SetDefaultBackColor();
			this.InitScrollBars();
			base.SetStyle(ControlStyles.UserPaint, true);
			base.SetStyle(ControlStyles.DoubleBuffer, true);
			base.SetStyle(ControlStyles.Selectable, true);
			this.areasStyle = new TimeLineVisualStyleAreas(this);
			this.PerformMetrics();
		}

		/// <summary>
		/// Full Control client area, needed because ClientRectangle in this class is replaced by
		/// the inner-area property.
		/// </summary>
		internal Rectangle BaseClientRectangle
		{
			get
			{
				return base.ClientRectangle;
			}
		}

		private void SetDefaultBackColor()
		{
			this.BackColor = SystemColors.Window;
		}

		internal void RefreshScrollBarColors()
		{
			this.pnlScrollBarHorizontal.BackColor = this.m_ScrollBarAppearance.ControlColor;
			base.Invalidate(true);
		}

		/// <summary>
		/// Both bars share one ScrollBarStyle. The vertical bar and the horizontal panel start
		/// hidden until PerformMetrics decides. Value and thumb-track events become
		/// OnScrollBarScroll codes, and visibility changes repaint the control.
		/// </summary>
		private void InitScrollBars()
		{
			this.m_ScrollBarAppearance = new ScrollBarStyle(this);
			this.sbrVertical = new ScrollBarControl(ScrollBarType.Vertical);
			this.sbrVertical.Appearance = this.m_ScrollBarAppearance;
			this.sbrMain = new ScrollBarControl(ScrollBarType.Horizontal);
			this.sbrMain.Appearance = this.m_ScrollBarAppearance;
			this.sbrMain.ShowFindButtons = true;
			this.pnlScrollBarHorizontal = new Panel();
			this.sbrVertical.Visible = false;
			this.sbrVertical.TabStop = false;
			this.sbrVertical.Scroll += new ScrollEventHandler(this.verticalScroll_Scroll);
			this.sbrVertical.ValueChanged += new EventHandler(this.verticalScroll_ValueChanged);
			this.sbrMain.TabStop = false;
			this.sbrMain.ScrollStarted += new EventHandler(this.horizontalScroll_ScrollStarted);
			this.sbrMain.Scroll += new ScrollEventHandler(this.horizontalScroll_Scroll);
			this.sbrMain.ValueChanged += new EventHandler(this.horizontalScroll_ValueChanged);
			this.sbrMain.ScrollFindPrevious += new EventHandler(this.horizontalScroll_ScrollFindPrevious);
			this.sbrMain.ScrollFindNext += new EventHandler(this.horizontalScroll_ScrollFindNext);
			this.pnlScrollBarHorizontal.TabStop = false;
			this.pnlScrollBarHorizontal.Resize += new EventHandler(this.HorizontalScrollBar_Resize);
			this.sbrMain.VisibleChanged += new EventHandler(this.ScrollBar_VisibleChanged);
			this.sbrVertical.VisibleChanged += new EventHandler(this.ScrollBar_VisibleChanged);
			this.pnlScrollBarHorizontal.BackColor = SystemColors.Control;
			this.pnlScrollBarHorizontal.Visible = false;
			this.BackColor = SystemColors.Window;
			base.Controls.Add(this.pnlScrollBarHorizontal);
			this.pnlScrollBarHorizontal.Controls.Add(this.sbrMain);
			base.Controls.Add(this.sbrVertical);
		}

		private bool IsRightToLeft()
		{
			return this.RightToLeft == RightToLeft.Yes;
		}

		/// <summary>
		/// Changes are forwarded to sbrMain's find buttons only when the value differs.
		/// </summary>
		internal bool FindEnabled
		{
			get
			{
				return this.m_FindEnabled;
			}
			set
			{
				if (value != this.m_FindEnabled)
				{
					this.m_FindEnabled = value;
					this.sbrMain.FindButtonsEnabled = value;
				}
			}
		}

		/// <summary>
		/// When the vertical bar shows, sbrMain is shortened by its width to leave the corner free;
		/// for example, a panel 300 wide with a 17-pixel bar gives sbrMain 283 wide. In
		/// right-to-left layout sbrMain also starts at x=17.
		/// </summary>
		private void HorizontalScrollBar_Resize(object sender, EventArgs e)
		{
			Rectangle panelRectangle = this.pnlScrollBarHorizontal.ClientRectangle;
			if (this.IsRightToLeft() && this.m_bVerticalScrollVisible)
			{
				this.sbrMain.Location = new Point(panelRectangle.Left + SystemInformation.VerticalScrollBarWidth, panelRectangle.Top);
			}
			else
			{
				this.sbrMain.Location = new Point(panelRectangle.X, panelRectangle.Top);
			}
			if (this.m_bVerticalScrollVisible)
			{
				this.sbrMain.Size = new Size(panelRectangle.Width - SystemInformation.VerticalScrollBarWidth, panelRectangle.Height);
				return;
			}
			this.sbrMain.Size = panelRectangle.Size;
		}

		/// <summary>
		/// Code 0 means the vertical value changed.
		/// </summary>
		protected void verticalScroll_ValueChanged(object sender, EventArgs e)
		{
			this.OnScrollBarScroll(0);
		}

		protected internal virtual void OnVerticalScroll(ScrollEventType eventType)
		{
		}

		protected internal virtual void OnHorizontalScroll(ScrollEventType eventType)
		{
		}

		protected internal virtual void OnScrollFindNext(EventArgs e)
		{
		}

		protected internal virtual void OnScrollFindPrevious(EventArgs e)
		{
		}

		/// <summary>
		/// Thumb tracking also reports code 1; the hook receives every event type.
		/// </summary>
		protected void verticalScroll_Scroll(object sender, ScrollEventArgs e)
		{
			if (e.Type == ScrollEventType.ThumbTrack)
			{
				this.OnScrollBarScroll(1);
			}
			this.OnVerticalScroll(e.Type);
		}

		/// <summary>
		/// Captured before dragging so m_ScrollStartValue holds the value the scroll began from.
		/// </summary>
		internal void horizontalScroll_ScrollStarted(object sender, EventArgs e)
		{
			this.m_ScrollStartValue = this.sbrMain.Value;
		}

		/// <summary>
		/// Code 7 is a horizontal value change, and 8 below is horizontal thumb tracking.
		/// </summary>
		protected void horizontalScroll_ValueChanged(object sender, EventArgs e)
		{
			this.OnScrollBarScroll(7);
		}

		protected void horizontalScroll_Scroll(object sender, ScrollEventArgs e)
		{
			if (e.Type == ScrollEventType.ThumbTrack)
			{
				this.OnScrollBarScroll(8);
			}
			this.OnHorizontalScroll(e.Type);
		}

		private void ScrollBar_VisibleChanged(object sender, EventArgs e)
		{
			base.Invalidate(true);
		}

		protected void horizontalScroll_ScrollFindNext(object sender, EventArgs e)
		{
			this.OnScrollFindNext(e);
		}

		protected void horizontalScroll_ScrollFindPrevious(object sender, EventArgs e)
		{
			this.OnScrollFindPrevious(e);
		}

		/// <summary>
		/// Gets or sets the TimeLine's border style
		/// </summary>
		[DefaultValue(BorderStyle.SunkenLight3D), Description("Gets or sets the TimeLine's border style"), Category("Appearance")]
		public BorderStyle BorderStyle
		{
			get
			{
				return m_BorderStyle;
			}
			// Rejects undefined values; a change re-runs PerformMetrics because border thickness
			// may differ.
			set
			{
				if (!Enum.IsDefined(typeof(BorderStyle), value))
				{
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				if (this.m_BorderStyle != value)
				{
					this.m_BorderStyle = value;
					this.PerformMetrics();
					this.Invalidate(true);
				}
			}
		}

		/// <summary>
		/// Hides Control.ClientSize. The getter gives the inner size, and the setter converts an
		/// inner size to the outer one: with a 1-pixel border, 100x50 becomes 102x52, plus the
		/// bottom panel's height and the vertical bar's width when they are visible.
		/// </summary>
		public Size ClientSize
		{
			get
			{
				return this.ClientRectangle.Size;
			}
			set
			{
				this.SetPixels();
				Size val = new Size(value.Width + m_Pixels * 2, value.Height + m_Pixels * 2);
				if (m_bHorizontalScrollVisible)
				{
					val.Height += pnlScrollBarHorizontal.Height;
				}
				if (m_bVerticalScrollVisible)
				{
					val.Width += sbrVertical.Width;
				}
				base.ClientSize = val;
			}
		}

		/// <summary>
		/// Same outer-size arithmetic as the ClientSize setter, but it returns the size instead of
		/// applying it.
		/// </summary>
		internal Size SetClientSizeCore(Size value)
		{
			this.SetPixels();
			Size val = new Size(value.Width + this.m_Pixels * 2, value.Height + this.m_Pixels * 2);
			if (this.m_bHorizontalScrollVisible)
			{
				val.Height += pnlScrollBarHorizontal.Height;
			}
			if (this.m_bVerticalScrollVisible)
			{
				val.Width += (this.sbrVertical.Width);
			}
			return val;
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			this.PerformMetrics();
		}
		
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
		}

		/// <summary>
		/// Themed borders are 1 pixel for Office2003 and 2 otherwise. Unthemed borders follow
		/// GetBorderAppearance: Flat, RaisedLight3D and SunkenLight3D are 1, Raised and Sunken are
		/// 2, and None or any other value is 0.
		/// </summary>
		private void SetPixels()
		{
			if ((m_ThemedArea & ThemedArea.Border) != ThemedArea.None && ThemeRenderer.IsThemed(this.VisualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003) && m_BorderStyle != BorderStyle.None)
			{
				if (this.VisualStyleAreas.ControlBorderStyle == Janus.Windows.TimeLine.VisualStyle.Office2003 || this.VisualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003)
				{
					this.m_Pixels = 1;
					return;
				}
				this.m_Pixels = 2;
				return;
			}

			switch (this.GetBorderAppearance())
			{
				case BorderStyle.Flat:
					this.m_Pixels = 1;
					return;
				case BorderStyle.Raised:
					this.m_Pixels = 2;
					return;
				case BorderStyle.RaisedLight3D:
					this.m_Pixels = 1;
					return;
				case BorderStyle.Sunken:
					this.m_Pixels = 2;
					return;
				case BorderStyle.SunkenLight3D:
					this.m_Pixels = 1;
					return;
			}
			this.m_Pixels = 0;
		}

		/// <summary>
		/// Themed drawing needs a painter: Office2003 draws one line in the painter's border color,
		/// and other styles draw the header pen and then a light line on the rectangle the first
		/// call returns. Otherwise the generic border drawing applies.
		/// </summary>
		internal void DrawBorder(Graphics graphics, Rectangle rectangle, HeaderPainter visualStyleCP, BorderStyle borderStyle)
		{
			if (borderStyle == BorderStyle.None)
			{
				return;
			}
			if ((this.m_ThemedArea & ThemedArea.Border) != ThemedArea.None && visualStyleCP != null)
			{
				if (this.VisualStyleAreas.ControlBorderStyle == Janus.Windows.TimeLine.VisualStyle.Office2003 || this.VisualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003)
				{
					Pen cloPen = new Pen(visualStyleCP.borderColor);
					rectangle = Utilities.DrawRectangleBorder(graphics, cloPen, rectangle);
					// The pen is created per call and disposed here.
					cloPen.Dispose();
					cloPen = null;
				}
				else
				{
					rectangle = Utilities.DrawRectangleBorder(graphics, visualStyleCP.HeaderBorderPen, rectangle);
					Utilities.DrawRectangleBorder(graphics, SystemPens.ControlLightLight, rectangle);
				}
			}
			else
				Utilities.DrawBorder(graphics, ScrollBarStyle, rectangle, borderStyle);
		}

		internal int Margin
		{
			get
			{
				return this.m_Margin;
			}
			set
			{
				if (this.m_Margin == value)
				{
					return;
				}
				this.m_Margin = value;
				this.PerformMetrics();
			}
		}

		/// <summary>
		/// Recomputes the whole layout; it runs on resize and on every setter that affects the
		/// border or the bars.
		/// </summary>
		internal void PerformMetrics()
		{
			// Returns until InitScrollBars has created the bars, so earlier calls do nothing.
			if (this.pnlScrollBarHorizontal == null)
			{
				return;
			}
			base.SuspendLayout();
			this.SetPixels();
			int verticalScrollBarWidth = 0;
			int horizontalScrollBarHeight = 0;
			int bottomScrollbarHeight = 0;
			Rectangle clientRectangle = base.ClientRectangle;
			// Removes the border from each side: a 200x100 client with m_Pixels 2 leaves 196x96 at
			// 2,2.
			clientRectangle.Inflate(-this.m_Pixels, -this.m_Pixels);
			switch (this.VerticalScrollBar)
			{
				case Janus.Windows.TimeLine.VerticalScrollBar.Automatic:
					{
						this.m_bVerticalScrollVisible = this.ShowVerticalScroll;
						break;
					}
				case Janus.Windows.TimeLine.VerticalScrollBar.Never:
					{
						this.m_bVerticalScrollVisible = false;
						break;
					}
				case Janus.Windows.TimeLine.VerticalScrollBar.Always:
				default:
					{
						this.m_bVerticalScrollVisible = true;
						break;
					}
			}

			switch (this.HorizontalScrollBar)
			{
				case Janus.Windows.TimeLine.HorizontalScrollBar.Automatic:
					{
						this.m_bHorizontalScrollVisible = this.ShowHorizontalScroll;
						break;
					}
				case Janus.Windows.TimeLine.HorizontalScrollBar.Never:
					{
						this.m_bHorizontalScrollVisible = false;
						break;
					}
				case Janus.Windows.TimeLine.HorizontalScrollBar.Always:
				default:
					{
						this.m_bHorizontalScrollVisible = true;
						break;
					}
			}
			// A bar forced visible by Always while no scrolling is requested is shown disabled; a
			// hidden bar stays enabled.
			this.sbrVertical.Enabled = !this.m_bVerticalScrollVisible || this.ShowVerticalScroll;
			this.sbrMain.Enabled = !this.m_bHorizontalScrollVisible || this.ShowHorizontalScroll;
			if (this.m_bVerticalScrollVisible)
			{
				verticalScrollBarWidth = SystemInformation.VerticalScrollBarWidth;
			}
			if (this.m_bHorizontalScrollVisible)
			{
				horizontalScrollBarHeight = SystemInformation.HorizontalScrollBarHeight;
			}
			// The vertical bar stops above the horizontal strip, so the two bars never overlap.
			bottomScrollbarHeight = clientRectangle.Height - horizontalScrollBarHeight;
			if (this.RightToLeft == RightToLeft.Yes)
			{
				this.sbrVertical.Location = clientRectangle.Location;
			}
			else
			{
				this.sbrVertical.Location = new Point(clientRectangle.Right - verticalScrollBarWidth, clientRectangle.Top);
			}
			this.sbrVertical.Size = new Size(verticalScrollBarWidth, bottomScrollbarHeight);
			if (this.m_bHorizontalScrollVisible)
			{
				this.pnlScrollBarHorizontal.Location = new Point(clientRectangle.Left, clientRectangle.Bottom - horizontalScrollBarHeight);
				this.pnlScrollBarHorizontal.Size = new Size(clientRectangle.Width, horizontalScrollBarHeight);
			}
			// The strip's visibility uses this first decision; sbrMain's visibility below uses the
			// second one.
			this.pnlScrollBarHorizontal.Visible = this.m_bHorizontalScrollVisible;
			if (this.m_bHorizontalScrollVisible)
			{
				clientRectangle.Height = clientRectangle.Height - this.pnlScrollBarHorizontal.Height;
			}
			// Second decision: ScrollBars.None hides the horizontal bar, and otherwise it shows
			// when requested or set to Always.
			if (this.ScrollBars == ScrollBars.None)
			{
				this.m_bHorizontalScrollVisible = false;
			}
			else
			{
				if (this.ShowHorizontalScroll || this.HorizontalScrollBar == Janus.Windows.TimeLine.HorizontalScrollBar.Always)
				{
					this.m_bHorizontalScrollVisible = true;
				}
				else
				{
					this.m_bHorizontalScrollVisible = false;
				}
			}
			this.sbrMain.Visible = this.m_bHorizontalScrollVisible;
			// Called directly because sbrMain's width depends on the vertical bar's visibility,
			// which can change without resizing the strip.
			this.HorizontalScrollBar_Resize(this.pnlScrollBarHorizontal, new EventArgs());
			this.sbrVertical.Visible = this.m_bVerticalScrollVisible;
			if (this.m_bVerticalScrollVisible)
			{
				if (this.RightToLeft == RightToLeft.Yes)
				{
					// In right-to-left layout the vertical bar is on the left, so the area starts
					// at its right edge.
					clientRectangle.X = this.sbrVertical.Bounds.Right;
					clientRectangle.Width = clientRectangle.Width - this.sbrVertical.Width;
				}
				else
				{
					clientRectangle.Width = clientRectangle.Width - this.sbrVertical.Width;
				}
			}
			base.ResumeLayout(true);
			// Subclasses are notified only when the inner rectangle actually changes.
			if (!clientRectangle.Equals(this.ClientRectangle))
			{
				this.m_ClientRectangle = clientRectangle;
				this.OnClientResize();
			}
		}

		/// <summary>
		/// Only a border change affects metrics; other areas need no relayout here.
		/// </summary>
		internal virtual void InvalidateAreasStyle(ThemedArea invalidArea)
		{
			if (invalidArea == ThemedArea.Border)
			{
				this.PerformMetrics();
			}
		}

		internal virtual void OnAreaStyleChanged(EventArgs e)
		{
		}

		/// <summary>
		/// None stays None; an Office2003 style, either set on the areas or set on the control
		/// while the areas' value is zero, forces Flat.
		/// </summary>
		internal BorderStyle GetBorderAppearance()
		{
			if (this.BorderStyle == BorderStyle.None)
			{
				return this.BorderStyle;
			}
			if (VisualStyleAreas.ControlBorderStyle == Janus.Windows.TimeLine.VisualStyle.Office2003 || (VisualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003))
			{
				return Janus.Windows.TimeLine.BorderStyle.Flat;
			}
			return this.BorderStyle;
		}

		/// <summary>
		/// Returns the TimeLineAreasStyle object used to specify the 
		/// Style for the areas in the TimeLine control.
		/// </summary>
		[Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("Returns the TimeLineAreasStyle object used to specify the Style for the areas in the TimeLine control.")]
		public TimeLineVisualStyleAreas VisualStyleAreas
		{
			get
			{
				return areasStyle;
			}
		}

		/// <summary>
		/// Specifies the the appearance for the TimeLine control.
		/// </summary>
		[Category("Appearance"), DefaultValue(Janus.Windows.TimeLine.VisualStyle.Standard), Description("Specifies the the appearance for the TimeLine control.")]
		public VisualStyle VisualStyle
		{
			get
			{
				return this.m_VisualStyle;
			}
			set
			{
				if (!Enum.IsDefined(typeof(VisualStyle), value))
				{
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				// Default is stored as Standard, so a later Standard assignment counts as no
				// change.
				if (value == VisualStyle.Default)
				{
					value = Janus.Windows.TimeLine.VisualStyle.Standard;
				}
				if (m_VisualStyle != value)
				{
					m_VisualStyle = value;
					this.PerformMetrics();
					this.OnAreaStyleChanged(EventArgs.Empty);
					this.Invalidate(true);
				}
			}
		}

		/// <summary>
		/// Hides Control.ClientRectangle and returns the inner area computed by PerformMetrics.
		/// </summary>
		public Rectangle ClientRectangle
		{
			get
			{
				return this.m_ClientRectangle;
			}
		}

		public override RightToLeft RightToLeft
		{
			get
			{
				return base.RightToLeft;
			}
			// The vertical bar switches sides, so the layout is recomputed.
			set
			{
				base.RightToLeft = value;
				this.PerformMetrics();
			}
		}

		protected virtual void OnClientResize()
		{
		}

		internal bool ShowVerticalScroll
		{
			get
			{
				return this.m_bShowVerticalScroll;
			}
			set
			{
				if (this.m_bShowVerticalScroll != value)
				{
					this.m_bShowVerticalScroll = value;
					this.PerformMetrics();
				}
			}
		}

		internal bool ShowHorizontalScroll
		{
			get
			{
				return this.m_bShowHorizontalScroll;
			}
			// Unlike ShowVerticalScroll, this setter also calls OnClientResize after
			// PerformMetrics, so subclasses re-layout even when the inner rectangle is unchanged.
			set
			{
				if (this.m_bShowHorizontalScroll == value)
				{
					return;
				}
				this.m_bShowHorizontalScroll = value;
				this.PerformMetrics();
				this.OnClientResize();
			}
		}

		/// <summary>
		/// Any exception from these assignments is swallowed and leaves earlier ones applied; a
		/// viewable of 0 or less keeps the previous LargeChange.
		/// </summary>
		internal void SetHorizontalBar(int minimum, int maximum, int viewable, int value)
		{
			try
			{
				this.sbrMain.Minimum = minimum;
				this.sbrMain.Maximum = maximum;
				if (viewable > 0)
				{
					this.sbrMain.LargeChange = viewable;
				}
				this.sbrMain.Value = value;
			}
			catch
			{
			}
		}
		
		internal ScrollBarControl HScroll
		{
			get
			{
				return this.sbrMain;
			}
		}

		/// <summary>
		/// Same as SetHorizontalBar, except that a non-positive viewable sets LargeChange to 1.
		/// </summary>
		internal void SetVerticalBar(int minimum, int maximum, int viewable, int value)
		{
			try
			{
				this.sbrVertical.Minimum = minimum;
				this.sbrVertical.Maximum = maximum;
				if (viewable > 0)
				{
					this.sbrVertical.LargeChange = viewable;
				}
				else
				{
					this.sbrVertical.LargeChange = 1;
				}
				this.sbrVertical.Value = value;
			}
			catch
			{
			}
		}

		internal ScrollBarControl VScroll
		{
			get
			{
				return this.sbrVertical;
			}
		}

		private ScrollBars ScrollBars
		{
			get
			{
				return this.m_ScrollBars;
			}
		}
		
		private void SetScrollBars(ScrollBars value)
		{
			if (this.m_ScrollBars != value)
			{
				this.m_ScrollBars = value;
				this.PerformMetrics();
			}
		}
		/// <summary>
		/// Specifies when the vertical scroll bar will be visible.
		/// </summary>
		[Category("Behavior"), DefaultValue(Janus.Windows.TimeLine.VerticalScrollBar.Automatic), Description("Specifies when the vertical scroll bar will be visible.")]
		public VerticalScrollBar VerticalScrollBar
		{
			get
			{
				return this.m_VerticalScrollBar;
			}
			set
			{
				if (!Enum.IsDefined(typeof(VerticalScrollBar), value))
				{
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				if (this.m_VerticalScrollBar != value)
				{
					this.m_VerticalScrollBar = value;
					// Only VerticalScrollBar sets ScrollBars; Never maps to Horizontal, so the
					// horizontal bar still follows HorizontalScrollBar in PerformMetrics.
					switch (this.m_VerticalScrollBar)
					{
						case Janus.Windows.TimeLine.VerticalScrollBar.Always:
						{
							this.SetScrollBars(ScrollBars.Vertical);
							break;
						}
						case Janus.Windows.TimeLine.VerticalScrollBar.Automatic:
						{
							this.SetScrollBars(ScrollBars.Automatic);
							break;
						}
						case Janus.Windows.TimeLine.VerticalScrollBar.Never:
						{
							this.SetScrollBars(ScrollBars.Horizontal);
							break;
						}
					}
				}
			}
		}

		/// <summary>
		/// Specifies when the horizontal scroll bar will be visible.
		/// </summary>
		[Description("Specifies when the horizontal scroll bar will be visible."), DefaultValue(Janus.Windows.TimeLine.HorizontalScrollBar.Automatic)]
		public HorizontalScrollBar HorizontalScrollBar
		{
			get
			{
				return this.m_HorizontalScrollBar;
			}
			set
			{
				if (!Enum.IsDefined(typeof(HorizontalScrollBar), value))
				{
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				if (this.m_HorizontalScrollBar != value)
				{
					this.m_HorizontalScrollBar = value;
					this.PerformMetrics();
				}
			}
		}

		/// <summary>
		/// Receives 0 or 1 for vertical value change or thumb track, and 7 or 8 for the horizontal
		/// ones.
		/// </summary>
		protected virtual void OnScrollBarScroll(int ScrollCode)
		{
		}
		/// <summary>
		/// Representes the style used to draw the vertical scroll bar.
		/// </summary>
		[Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("Representes the style used to draw the vertical scroll bar.")]
		public ScrollBarStyle ScrollBarStyle
		{
			get
			{
				return this.m_ScrollBarAppearance;
			}
		}
		/// <summary>
		/// Designer serialization hook, delegating to the style's own ShouldSerialize.
		/// </summary>
		public bool ShouldSerializeScrollBarStyle()
		{
			return this.m_ScrollBarAppearance.ShouldSerialize();
		}

		/// <summary>
		/// Replaces the style with a fresh one only when the current one would serialize.
		/// </summary>
		public void ResetScrollBarStyle()
		{
			if (this.m_ScrollBarAppearance.ShouldSerialize())
			{
				this.SetScrollBarStyle(new ScrollBarStyle(this)); 
			}
		}
		
		/// <summary>
		/// The field is assigned before the try, so it holds the new style even if applying it to
		/// the bars throws.
		/// </summary>
		internal void SetScrollBarStyle(ScrollBarStyle value)
		{
			this.m_ScrollBarAppearance = value;
			try
			{
				this.pnlScrollBarHorizontal.BackColor = this.m_ScrollBarAppearance.ControlColor;
				this.sbrVertical.Appearance = value;
				this.sbrMain.Appearance = value;
			}
			catch
			{
			}
		}

		protected override void OnSystemColorsChanged(EventArgs e)
		{
			base.OnSystemColorsChanged(e);
		}

		[Category("Appearance"), Description("The color of the border of the headers and the control when its border is Flat.")]
		public Color FlatBorderColor
		{
			get
			{
				return m_FlatBorderColor;
			}
			set
			{
				if (!m_FlatBorderColor.Equals(value))
				{
					m_FlatBorderColor = value;
					this.Invalidate(true);
				}
			}
		}
		/// <summary>
		/// Serialized only when it differs from the ControlDark default.
		/// </summary>
		public bool ShouldSerializeFlatBorderColor()
		{
			return !this.m_FlatBorderColor.Equals(SystemColors.ControlDark);
		}

		public void ResetFlatBorderColor()
		{
			this.FlatBorderColor = SystemColors.ControlDark;
		}
		protected override void WndProc(ref Message msg)
		{
			if (msg.Msg == 522) // WM_MOUSEWHEEL
			{
				// The arithmetic shift keeps the sign of the high-word delta; one notch away from
				// the user gives 120/120 = 1, one toward the user gives -1, and partial deltas
				// below 120 give 0 and scroll nothing.
				int step = (unchecked((int)(long)msg.WParam) >> 16) / 120;
				this.OnMouseWheel(step);
			}
			base.WndProc(ref msg);
		}

		/// <summary>
		/// Indicates which scroll bar will recive the action when the mouse wheel is rotated.
		/// </summary>
		[Description("Indicates which scroll bar will recive the action when the mouse wheel is rotated."), Category("Behavior"), DefaultValue(Janus.Windows.TimeLine.MouseWheelBehavior.Automatic)]
		public MouseWheelBehavior MouseWheelBehavior
		{
			get
			{
				return m_MouseWheelBehavior;
			}
			set
			{
				m_MouseWheelBehavior = value;
			}
		}

		#region Methods
		/// <summary>
		/// Only the sign of value matters: each call moves one bar by SmallChange times the system
		/// wheel lines, for example 1 x 3 = 3, whatever the delta size. A positive value lowers the
		/// bar's value, and a negative one raises it.
		/// </summary>
		internal void OnMouseWheel(int value)
		{
			if (value < 0)
			{
				// Vertical takes priority unless the behavior is Horizontal or no vertical
				// scrolling is requested; horizontal is used only when requested and the behavior
				// isn't Vertical.
				if (this.m_MouseWheelBehavior != Janus.Windows.TimeLine.MouseWheelBehavior.Horizontal && this.ShowVerticalScroll)
				{
					ScrollBarControl scroll = this.sbrVertical;
					scroll.Value = scroll.Value + this.sbrVertical.SmallChange * SystemInformation.MouseWheelScrollLines;
					this.m_HorizontalScrolling = false;
				}
				else if (this.ShowHorizontalScroll && MouseWheelBehavior != MouseWheelBehavior.Vertical)
				{
					ScrollBarControl scroll = this.sbrMain;
					scroll.Value = scroll.Value + this.sbrMain.SmallChange * SystemInformation.MouseWheelScrollLines;
					this.m_HorizontalScrolling = true;
				}
			}
			else if (value > 0)
			{
				if (this.m_MouseWheelBehavior != Janus.Windows.TimeLine.MouseWheelBehavior.Horizontal && this.ShowVerticalScroll)
				{
					ScrollBarControl scroll = this.sbrVertical;
					scroll.Value = scroll.Value - this.sbrVertical.SmallChange * SystemInformation.MouseWheelScrollLines;
					this.m_HorizontalScrolling = false;
				}
				else if (this.ShowHorizontalScroll && MouseWheelBehavior != MouseWheelBehavior.Vertical)
				{
					ScrollBarControl scroll = this.sbrMain;
					scroll.Value = scroll.Value - this.sbrMain.SmallChange * SystemInformation.MouseWheelScrollLines;
					this.m_HorizontalScrolling = true;
				}
			}
		}
		#endregion

		#region ThemedAreas

		/// <summary>
		/// Specifies which parts of the TimeLine will be draw using Windows XP visual styles.
		/// </summary>
		[TypeConverter(typeof(Janus.Windows.TimeLine.Design.FlagsEnumConverter)), Editor(typeof(Janus.Windows.TimeLine.Design.FlagsEnumEditor), typeof(System.Drawing.Design.UITypeEditor)), DefaultValue(ThemedArea.All), Category("Appearance"), Description("Specifies which parts of the TimeLine will be draw using Windows XP visual styles.")]
		public ThemedArea ThemedAreas
		{
			get
			{
				return m_ThemedArea;
			}
			// A change re-runs PerformMetrics because themed borders use different widths.
			set
			{
				if (m_ThemedArea != value)
				{
					this.m_ThemedArea = value;
					this.PerformMetrics();
					this.Invalidate(true);
				}
			}
		}
		#endregion
	}
}
