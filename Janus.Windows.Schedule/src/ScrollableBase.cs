/*
 * Base control that splits its area into an inner client rectangle plus an optional vertical
 * scroll bar at the side and a bottom panel holding the horizontal bar. SetAreasStyles is the
 * single layout routine. It takes the border indent from SetIndentAmount, decides from
 * _scrollBars, _vscroll and _hscroll which bars are shown, places them, and stores the remainder
 * in _rect, which ClientRectangle returns in place of the Control one. Subclasses react through
 * virtual hooks: OnClientResize runs only when _rect really changes, and OnScrollBarScroll
 * receives a numeric code for each bar event. Changes to the border style, visual style,
 * right-to-left setting, themed areas and bar policy all rerun SetAreasStyles.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;

namespace Janus.Windows.Schedule
{
	[ToolboxItem(false), EditorBrowsable(EditorBrowsableState.Never)]	
	public partial class ScrollableBase : Control
	{					
		
		private ScheduleScrollBar _horizontalScroll;

		/// <summary>
		/// Holds the horizontal scroll bar. It is shown along the bottom only when that bar is in
		/// use, and its BackColor follows the scroll bar style.
		/// </summary>
		internal System.Windows.Forms.Panel _bottomPanel;

		private ScheduleVisualStyleAreas _visualStyleAreas = null;
	
		private VisualStyle _visualStyle = VisualStyle.Standard;

		private BorderStyle _borderStyle = BorderStyle.SunkenLight3D;
		
		private bool _inFillBottomPanel = false;
		
		private bool _inFillLeftPanel = false;

		private ScheduleScrollBar _verticalScroll;

		/// <summary>
		/// Inner client rectangle from the last SetAreasStyles call. ClientRectangle returns it,
		/// and SetAreasStyles compares against it to decide whether to call OnClientResize.
		/// </summary>
		private Rectangle _rect;

		/// <summary>
		///  The amount of pixels to add to the scrollable area in order to fill visual appeareance requirements (i.e. allow space for 3D border lines)
		/// </summary>
		internal int _indent;				

		private bool _mdiClient;

		/// <summary>
		/// _vscroll and _hscroll say whether the content needs a bar; subclasses set them through
		/// AllowVerticalScrollbar and AllowHorizontalScrollbar.
		/// </summary>
		private bool _vscroll = false;

		private bool _hscroll = false;

		/// <summary>
		/// Display policy set from VerticalScrollBar. Vertical forces the side bar, None hides both
		/// bars, and Automatic follows _vscroll and _hscroll.
		/// </summary>
		private ScrollBars _scrollBars = ScrollBars.Automatic;

		/// <summary>
		/// Indicates when the vertical scroll bar will be visible.
		/// </summary>
        private VerticalScrollBar _verticalScrollBarVisible = VerticalScrollBar.Automatic;

		/// <summary>
		///  The background color of the headers and borders.
		/// </summary>
		private Color _flatBorderColor = SystemColors.ControlDark;

		internal ScrollBarStyle _scrollBarStyle;

		public ScrollableBase()
		{
            // InitScrollBars must run before SetAreasStyles, which returns early while
            // _bottomPanel is null.
            InitializeComponent();            
            InitScrollBars();
            
			SetStyle(ControlStyles.DoubleBuffer, true);
            SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.Selectable, true);

			_visualStyleAreas = new ScheduleVisualStyleAreas(this);            
			// This call computes _rect for the first time. It may already call a subclass's
			// OnClientResize before that subclass's constructor body has run.
			SetAreasStyles();
		}

		private void InitializeComponent()
        {
			this.BackColor = SystemColors.Window;
        }

		internal void ChangeScrollBarStyle()
		{
            this._bottomPanel.BackColor = _scrollBarStyle.ControlColor;
			// Repaints child controls too, so the bars pick up the new style.
			Invalidate(true);
		}

		private void InitScrollBars()
		{			
			this._scrollBarStyle = new ScrollBarStyle(this);

			this._verticalScroll = new ScheduleScrollBar(ScrollBarType.Vertical);
			this._verticalScroll.ScrollBarStyle = _scrollBarStyle;

			this._horizontalScroll = new ScheduleScrollBar(ScrollBarType.Horizontal);
			this._horizontalScroll.ScrollBarStyle = _scrollBarStyle;

			this._bottomPanel = new Panel();		

			// The vertical bar starts hidden, and SetAreasStyles later decides whether it is
			// shown.
			this._verticalScroll.Visible = false;
			this._verticalScroll.TabStop = false;
			this._verticalScroll.Scroll += new ScrollEventHandler(this.verticalScroll_Scroll);
			// Scrolling is a cancelable notification forwarded to OnScrolling; only the vertical
			// bar is wired to it.
			this._verticalScroll.Scrolling += new CancelEventHandler(this.verticalScroll_Scrolling);
			this._verticalScroll.ValueChanged += new EventHandler(this.verticalScroll_ValueChanged);

			this._horizontalScroll.TabStop = false;
			this._horizontalScroll.Scroll += new ScrollEventHandler(this.horizontalScroll_Scroll);
			this._horizontalScroll.ValueChanged += new EventHandler(this.horizontalScroll_ValueChanged);
			
			this._bottomPanel.TabStop = false;
			this._bottomPanel.Resize += new EventHandler(_bottomPanel_Resize);
			this._bottomPanel.BackColor = System.Drawing.SystemColors.Control;
			this._bottomPanel.Visible = false;

			this.BackColor = SystemColors.Window;

			// The horizontal bar sits inside the bottom panel, while the vertical bar sits
			// directly on this control.
			Controls.Add(_bottomPanel);
			_bottomPanel.Controls.Add(_horizontalScroll);						
			Controls.Add(_verticalScroll);
		}

		private bool RightToLeftScroll()
		{
            if (this.RightToLeft == RightToLeft.Yes)
				return true;
			else
				return false;
		}

		private void _bottomPanel_Resize(object sender, EventArgs e)
		{			  
			// When the side bar is present, the horizontal bar is shortened by the vertical bar
			// width w, leaving the corner square free. In right-to-left layout it also moves right
			// by w, so that square is on the left. A 300-pixel panel then holds a bar 300 - w wide
			// at X w.
			if (RightToLeftScroll() && _inFillLeftPanel)
				_horizontalScroll.Location = new Point(_bottomPanel.ClientRectangle.Left + SystemInformation.VerticalScrollBarWidth, _bottomPanel.ClientRectangle.Top);
			else
				_horizontalScroll.Location = new Point(_bottomPanel.ClientRectangle.X, _bottomPanel.ClientRectangle.Top);
			if (_inFillLeftPanel)
				_horizontalScroll.Size = new System.Drawing.Size(_bottomPanel.ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth, _bottomPanel.ClientRectangle.Height);
			else
				_horizontalScroll.Size = _bottomPanel.ClientRectangle.Size;
		}
		
		/// <exclude/>
		protected void verticalScroll_ValueChanged(object sender, EventArgs e)
		{
			OnScrollBarScroll(0);
		}
		
		/// <exclude/>
		protected void verticalScroll_Scrolling(Object sender, CancelEventArgs e)
		{
			OnScrolling(e);
		}
		/// <exclude/>
		protected internal virtual void OnVerticalScroll(ScrollEventType eventType)
		{
		}
		/// <exclude/>
		protected void verticalScroll_Scroll(object sender, ScrollEventArgs e)
		{
			// Thumb dragging reports code 1, so the content follows the thumb while it is dragged;
			// every scroll type is then passed to OnVerticalScroll.
			if (e.Type == ScrollEventType.ThumbTrack)
				OnScrollBarScroll(1);
			
			OnVerticalScroll(e.Type);
		}

		/// <exclude/>
		protected void horizontalScroll_ValueChanged(object sender, EventArgs e)
		{
			// Codes 7 and 8 mark the horizontal bar, and 0 and 1 the vertical one. Subclasses such
			// as ScrollableFilterConditionPanel switch on these numbers.
			OnScrollBarScroll(7);
		}
		/// <exclude/>
		protected void horizontalScroll_Scroll(object sender, ScrollEventArgs e)
		{
			if (e.Type == ScrollEventType.ThumbTrack)
				OnScrollBarScroll(8);
		}
		
		/// <summary>
		/// Returns the ScheduleAreasStyle object used to specify the visual style for the areas in the Schedule control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		 Description("Returns the ScheduleAreasStyle object used to specify the visual style for the areas in the Schedule control.")]
		public ScheduleVisualStyleAreas VisualStyleAreas
		{
			get
			{
				return _visualStyleAreas;
			}
		}

		/// <summary>
		/// Specifies the the appearance for the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Standard), Description("Specifies the the appearance for the Schedule control.")]
        public VisualStyle VisualStyle
		{
			get { return _visualStyle; }
			set
			{
				if (!Enum.IsDefined(typeof(VisualStyle), value))
					throw new System.ComponentModel.InvalidEnumArgumentException();

				// A zero value, which passed the IsDefined check, is replaced by Standard.
				if (value == 0)
					value = Janus.Windows.Schedule.VisualStyle.Standard;

				if (_visualStyle != value)
				{
					_visualStyle = value;
					// Rebuilds the layout, lets subclasses react, and repaints children.
					SetAreasStyles();					
					OnAreaStyleChanged(EventArgs.Empty);
					Invalidate(true);
				}
			}
		}

		internal virtual void InvalidateAreasStyle(ScheduleArea invalidArea)
		{			
			if (invalidArea == ScheduleArea.ControlBorder)
				SetAreasStyles();
		}

		internal BorderStyle ControlBorderStyle
		{
			get
			{
				// None always passes through. Otherwise an Office2003 border on the areas object,
				// or an unset (0) area style while the control itself is Office2003, is drawn as
				// Flat. Every other case uses BorderStyle as set.
				if (this.BorderStyle == Janus.Windows.Schedule.BorderStyle.None)
					return this.BorderStyle;
				else if ((this.VisualStyleAreas.ControlBorderStyle == VisualStyle.Office2003) || this.VisualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == Janus.Windows.Schedule.VisualStyle.Office2003)
					return Janus.Windows.Schedule.BorderStyle.Flat;
				else					
					return this.BorderStyle;
			}
		}

		/// <summary>
		/// Gets or sets the Schedule's border style
		/// </summary>		
		[DefaultValue(BorderStyle.SunkenLight3D), Description("Gets or sets the Schedule's border style"),
		 Category("Appearance")]		
		public BorderStyle BorderStyle
		{
			get { return this._borderStyle; }
			set
			{
				if (!Enum.IsDefined(typeof(BorderStyle), value))
					throw new System.ComponentModel.InvalidEnumArgumentException();
				if (_borderStyle != value)
				{
					_borderStyle = value;					
					// The indent depends on the border style, so the layout is redone before
					// repainting.
					SetAreasStyles();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Gets or sets the client area size that a Schedule control can occupy.
		/// </summary>
		public System.Drawing.Size ClientSize
		{
			get
			{
				return ClientRectangle.Size;
			}
			set
			{
				// Converts an inner size to the outer client size by adding the indent on both
				// sides, plus the bottom panel height and vertical bar width when those are shown.
				// With indent 2, a requested 200x100 becomes 204x104 before bars are added.
				// Calculate_ClientSize computes the same value without applying it.
				SetIndentAmount();									
                Size newSize = new Size(value.Width + this._indent*2, value.Height + this._indent*2);
				if (_inFillBottomPanel)
					newSize.Height += this._bottomPanel.Height;
				if (_inFillLeftPanel)
					newSize.Width += this._verticalScroll.Width;
				base.ClientSize = newSize;
			}
		}

		internal Size Calculate_ClientSize(Size value)
		{
			SetIndentAmount();									
            Size size = new Size(value.Width + this._indent*2, value.Height + this._indent*2);
			if (_inFillBottomPanel)
				size.Height += this._bottomPanel.Height;
			if (_inFillLeftPanel)
				size.Width += this._verticalScroll.Width;
			return size;
		}

	    protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);			
			// Every resize reruns the layout, which calls OnClientResize when the inner rectangle
			// changes.
			this.SetAreasStyles();
		}		

		/// <exclude/>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
		}

		private void SetIndentAmount()
		{
			// Themed borders apply only when ThemedAreas includes ControlBorder, the theme check
			// passes and the border is not None. They use 1 pixel for the Office2003 look and 2
			// otherwise.
			if ((this._themedAreas & ThemedArea.ControlBorder) != 0 && ThemeRenderer.IsThemeActive(this.VisualStyle == VisualStyle.Office2003) && this.BorderStyle != BorderStyle.None)
			{
				if ((this._visualStyleAreas.ControlBorderStyle == VisualStyle.Office2003) || this._visualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == VisualStyle.Office2003)
					this._indent = 1;
				else
					this._indent = 2;
			}
			else switch (ControlBorderStyle)
			{
				// Unthemed borders take their width from ControlBorderStyle: the single-line
				// styles give 1, Raised and Sunken give 2, and None gives 0.
				case BorderStyle.Flat:
				case BorderStyle.RaisedLight3D:
				case BorderStyle.SunkenLight3D:
					this._indent = 1;
					break;
				case BorderStyle.Raised:
				case BorderStyle.Sunken:
					this._indent = 2;
					break;
				default:
					this._indent = 0;
					break;
			}
		}

		internal void DrawControlBorder(Graphics g, Office2003Colors data)
		{
			Rectangle r = this.ClientRectangle;
			// The themed path needs colour data. With null data, as ScrollableFilterConditionPanel
			// passes, the border is always drawn from ScrollBarStyle and ControlBorderStyle.
			if ((this._themedAreas & ThemedArea.ControlBorder) != 0 && data != null && this.ControlBorderStyle != BorderStyle.None)
			{
				if ((this._visualStyleAreas.ControlBorderStyle == VisualStyle.Office2003) || this._visualStyleAreas.ControlBorderStyle == 0 && this.VisualStyle == VisualStyle.Office2003)
				{
					Pen shadow3DLight = new Pen(data.borderColor);					
					r = Utilities.DrawBorder(g, shadow3DLight, r);
					shadow3DLight.Dispose();
					shadow3DLight = null;
				}
				else
				{						
					// The non-Office2003 themed border is two lines: an inner dark line, then a
					// light line inside the rectangle that the first call returns.
					r = Utilities.DrawBorder(g, data.InnerDarkPen(), r);
					Utilities.DrawBorder(g, SystemPens.ControlLightLight, r);
				}
			}
			else
				Utilities.DrawBorder(g, ScrollBarStyle, r, this.ControlBorderStyle);
		}

		internal void SetAreasStyles()
		{
			if (_bottomPanel == null)
				return;

			SuspendLayout();
			SetIndentAmount();
			
			int barpanelWidth = 0;
			int barpanelHeigth = 0;

			int panelWidth = 0;
			int panelHeigth = 0;

			// The control's whole client area (base), not the inner rectangle this method computes.
			Rectangle rect = base.ClientRectangle;
			// A 300x200 control with indent 1 starts from (1,1,298,198).
			rect.Inflate(-this._indent, -this._indent);

			// The side bar is shown whenever bars are not disabled and either the content needs
			// one or the policy is Vertical or Both; Automatic with no need hides it.
			if (_scrollBars == ScrollBars.None)
				_inFillLeftPanel = false;
			else if (_vscroll == true || _scrollBars == ScrollBars.Vertical || _scrollBars == ScrollBars.Both)
				_inFillLeftPanel = true;
			else
				_inFillLeftPanel = false;
			// A bar shown only because the policy forces it, while the content does not need it,
			// is disabled rather than hidden.
			_verticalScroll.Enabled = !_inFillLeftPanel || _vscroll;

			if (_scrollBars == ScrollBars.None)
				_inFillBottomPanel = false;
			else if (_hscroll || _scrollBars == ScrollBars.Horizontal || _scrollBars == ScrollBars.Both)
				_inFillBottomPanel = true;
			else
				_inFillBottomPanel = false;
			_horizontalScroll.Enabled = !_inFillBottomPanel || _hscroll;

			if (_inFillLeftPanel)
				barpanelWidth = SystemInformation.VerticalScrollBarWidth;
			else
				panelWidth = rect.Width;

			if (_inFillBottomPanel)
				barpanelHeigth = SystemInformation.HorizontalScrollBarHeight;

			panelWidth = rect.Width;
			panelHeigth = rect.Height - barpanelHeigth;

			// The vertical bar sits at the left edge in right-to-left layout and at the right
			// otherwise. Its height stops above the bottom panel, so the two strips do not
			// overlap.
			if (RightToLeftScroll())			
				_verticalScroll.Location = rect.Location;			
			else
				_verticalScroll.Location = new Point(rect.Right - barpanelWidth, 
					rect.Top);
			_verticalScroll.Size = new Size(barpanelWidth, 																
				panelHeigth);			
										
			if (_inFillBottomPanel)
			{
				// The bottom panel spans the full inner width, including the corner below the
				// vertical bar.
				this._bottomPanel.Location = new Point(rect.Left, rect.Bottom - barpanelHeigth);
				this._bottomPanel.Size = new Size(rect.Width, barpanelHeigth);
			}
            this._bottomPanel.Visible = _inFillBottomPanel;
            
			if (_inFillBottomPanel)
				rect.Height = rect.Height - this._bottomPanel.Height;			

			if (_scrollBars == ScrollBars.None)
				_inFillBottomPanel = false;
			else if (_hscroll || _scrollBars == ScrollBars.Horizontal || _scrollBars == ScrollBars.Both)
				_inFillBottomPanel = true;
			else
				_inFillBottomPanel = false;
			_horizontalScroll.Visible = _inFillBottomPanel;

			// Called directly because setting an unchanged Size raises no Resize, and the
			// horizontal bar's length also depends on _inFillLeftPanel.
			_bottomPanel_Resize(this._bottomPanel, new EventArgs());						
			_verticalScroll.Visible = _inFillLeftPanel;
			
			// In right-to-left layout the left edge moves to the bar's right edge; otherwise the
			// width shrinks by the bar width. Continuing the example, with both bar sizes 17 and
			// both bars shown, a left-to-right layout yields (1,1,281,181).
			if (_inFillLeftPanel)
			{
				if (RightToLeftScroll())				
					rect.X = _verticalScroll.Bounds.Right;				
				else
					rect.Width = rect.Width - _verticalScroll.Width;
			}
		 
			ResumeLayout(true);
			
			// OnClientResize runs only when the result differs from the stored rectangle, so
			// repeated layout passes with the same outcome do not call back into subclass code.
			if (!rect.Equals(_rect))
			{
				_rect = rect;
				OnClientResize();
			}
		}

		/// <summary>
		/// Gets the rectangle that represents the client area of the Schedule.
		/// </summary>
		public Rectangle ClientRectangle
		{
			get
			{
				return _rect;
			}
		}

		/// <summary>
		/// Represents the reading direction of any text displayed in the control.
		/// </summary>
        public override RightToLeft RightToLeft
        {
            get
            {
                return base.RightToLeft;
            }
            set
            {
                base.RightToLeft = value;
                // Bar placement depends on the reading direction, so the layout is rebuilt.
                SetAreasStyles();
            }
        }	
		
		/// <exclude/>
		protected virtual void OnClientResize()
		{
		}
		
		internal bool AllowVerticalScrollbar
		{
			get
			{
				return this._vscroll;
			}
			set
			{
				// Only a real change reruns the layout.
				if (_vscroll != value)
				{
					_vscroll = value;				
					SetAreasStyles();
				}
			}
		}
		
		internal bool AllowHorizontalScrollbar
		{
			get
			{
				return this._hscroll;
			}
			set
			{
				if (_hscroll == value)
					return;
				_hscroll = value;				
				SetAreasStyles();
			}
		}

		internal void SetHScrollValues(int minValue, int maxValue, int stepValue, int val)
		{
			// If any assignment throws, the remaining ones are skipped and the exception is
			// dropped. A step of 0 or less keeps the previous LargeChange here, while
			// SetVScrollValues falls back to 1.
			try
			{
				this._horizontalScroll.Minimum = minValue;
				this._horizontalScroll.Maximum = maxValue;
                if (stepValue > 0)
				    this._horizontalScroll.LargeChange = stepValue;
				this._horizontalScroll.Value = val;
			}
			catch{}
		}		

		/// <summary>
		/// Exposes the bar so that subclasses can read and set its Value directly, as
		/// ScrollableFilterConditionPanel does.
		/// </summary>
		internal ScheduleScrollBar horizontalScroll
		{
			get
			{
				return this._horizontalScroll;
			}
		}

		internal void SetVScrollValues(int minValue, int maxValue, int stepValue, int val)
		{
			try
			{
				this._verticalScroll.Minimum = minValue;
				this._verticalScroll.Maximum = maxValue;
				if (stepValue > 0)
					this._verticalScroll.LargeChange = stepValue;
				else
					this._verticalScroll.LargeChange = 1;
				
				this._verticalScroll.Value = val;
			}
			catch{}
		}

		internal ScheduleScrollBar verticalScroll
		{
			get
			{
				return this._verticalScroll;
			}
		}
		private ScrollBars VerticalScrollBars
		{
			get
			{
				return this._scrollBars;
			}
		}
		private void ShowScrollBars(ScrollBars newValue)
		{
			// The layout is rebuilt only when the policy really changes.
			if (this._scrollBars != newValue)
			{
				this._scrollBars = newValue;
				SetAreasStyles();					
			}			
		}

		/// <summary>
		/// Indicates when the vertical scroll bar will be visible.
		/// </summary>
		[Description("Indicates when the vertical scroll bar will be visible."), DefaultValue(VerticalScrollBar.Automatic)]
        public VerticalScrollBar VerticalScrollBar
		{
			get
			{
				return this._verticalScrollBarVisible;
			}
			set
			{
				if (!Enum.IsDefined(typeof(VerticalScrollBar), value))
					throw new System.ComponentModel.InvalidEnumArgumentException();

				if (_verticalScrollBarVisible != value)
				{
					_verticalScrollBarVisible = value;
					// Always maps to ScrollBars.Vertical, which shows the side bar even when the
					// content fits. Never maps to None, which also hides the horizontal bar.
					switch (_verticalScrollBarVisible)
					{
						case VerticalScrollBar.Always:
							ShowScrollBars(ScrollBars.Vertical);
							break;
						case VerticalScrollBar.Automatic:
							ShowScrollBars(ScrollBars.Automatic);
							break;
						case VerticalScrollBar.Never:
							ShowScrollBars(ScrollBars.None);
							break;
					}
				}
			}
		}

		/// <exclude/>
		protected virtual void OnScrollBarScroll(int ScrollCode) {}

		/// <exclude/>
		internal virtual void OnAreaStyleChanged(EventArgs e)
		{
		}
		
		/// <exclude/>
		protected internal virtual void OnScrolling(CancelEventArgs e)
		{
		}

		/// <summary>
		/// Representes the style used to draw the vertical scroll bar.
		/// </summary>
		[Category("Appearance"), Description("Representes the style used to draw the vertical scroll bar."),
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ScrollBarStyle ScrollBarStyle
		{
			get
			{
				return this._scrollBarStyle;
			}
		}

		/// <exclude/>
		public bool ShouldSerializeScrollBarStyle()
		{
			return this._scrollBarStyle.ShouldSerialize();
		}

		/// <exclude/>
		public void ResetScrollBarStyle()
		{
			// A fresh default style is created only when the current one differs from the
			// defaults; SetNewScrollBarStyle then hands it to both bars and to the bottom panel.
			if (this._scrollBarStyle.ShouldSerialize())
				SetNewScrollBarStyle(new ScrollBarStyle(this));
		}
		
		internal void SetNewScrollBarStyle(ScrollBarStyle newScrollBar)
		{
			_scrollBarStyle = newScrollBar;
			// If any of these assignments throws, the rest are skipped and the exception is
			// dropped, while _scrollBarStyle has already been replaced.
			try
			{
				this._bottomPanel.BackColor = _scrollBarStyle.ControlColor;

				this._verticalScroll.ScrollBarStyle = newScrollBar;
				this._horizontalScroll.ScrollBarStyle = newScrollBar;
			}
			catch{}
		}

		/// <exclude/>
		protected override void OnSystemColorsChanged(EventArgs e)
		{
			base.OnSystemColorsChanged(e);
			// Repaints so that borders drawn from system colours pick up the new values.
			base.Invalidate();
		}

		/// <summary>
		/// The color of the border and headers and the control when it´s border is Flat.
		/// </summary>
		[Description("The color of the border and headers and the control when it´s border is Flat.")]
		public Color FlatBorderColor
		{
			get
			{
				return this._flatBorderColor;
			}
			set
			{
				if (!_flatBorderColor.Equals(value))
				{
					this._flatBorderColor = value;					
					Invalidate();
				}
			}
		}

		/// <exclude/>
		public bool ShouldSerializeFlatBorderColor()
		{
			return !_flatBorderColor.Equals(SystemColors.ControlDark);
		}

		/// <exclude/>
		public void ResetFlatBorderColor()
		{
			this.FlatBorderColor = SystemColors.ControlDark;
		}

		/// <exclude/>
		protected override void WndProc(ref Message msg)
		{
			const int WM_MOUSEWHEEL = 0x20A;
			if (msg.Msg == WM_MOUSEWHEEL)
			{
                // WM_MOUSEWHEEL carries the wheel delta in the high word of WParam, in multiples
                // of 120 per notch, and dividing by 65536 * 120 turns it into notches. The
                // unchecked cast keeps the low 32 bits of the pointer-sized value. One notch
                // toward the user with no keys held gives -120 * 65536 / (65536 * 120) = -1. The
                // message is not passed on, so the base wheel handling does not run.
                int wheelDelta = unchecked((int)(long)msg.WParam) / (65536 * 120);		
				OnMouseWheel(wheelDelta);
			}
			else
				base.WndProc(ref msg);
		}

		internal void OnMouseWheel(int wheelDelta)
		{
			// Only the sign of the delta is used. Each message moves the vertical bar by
			// LargeChange times the system wheel scroll lines, down for negative and up for
			// positive, and only while AllowVerticalScrollbar is set. With LargeChange 100 and 3
			// lines, one notch moves the bar by 300.
			if (wheelDelta < 0)
			{
				if (AllowVerticalScrollbar)
				    this.verticalScroll.Value = this.verticalScroll.Value + this.verticalScroll.LargeChange * SystemInformation.MouseWheelScrollLines;
			}
			else if (wheelDelta > 0)
				if (AllowVerticalScrollbar)
				    this.verticalScroll.Value = this.verticalScroll.Value - this.verticalScroll.LargeChange * SystemInformation.MouseWheelScrollLines;
		}
                		
        private ThemedArea _themedAreas = ThemedArea.All;

        /// <summary>
        /// Specifies which parts of the Schedule will be draw using Windows XP visual styles (only for Windows XP and above).
        /// </summary>
        [Description("Specifies which parts of the Schedule will be draw using Windows XP visual styles."),
        TypeConverter(typeof(FlagsEnumConverter)),
        Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor)),
        DefaultValue(ThemedArea.All)]
        public ThemedArea ThemedAreas
        {
            get
            {
                return this._themedAreas;
            }
            set
            {
                if (this._themedAreas != value)
                {
                    this._themedAreas = value;

                    // The border indent depends on ThemedAreas, so the layout is recomputed before
                    // children repaint.
                    this.SetAreasStyles();

                    this.Invalidate(true);
                }
            }
        }
    }
}
