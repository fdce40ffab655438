/*
 * Draws and drives a self-painted scroll bar with five hit areas: two arrows, two page regions and
 * a thumb, laid out from Minimum, Maximum, LargeChange and Value. A mouse press maps to an area
 * index, which RaiseScroll turns into a Scroll event whose NewValue OnScroll then writes back
 * through Value; arrows and pages repeat on a timer while held. Thumb drags store the value
 * directly and report it only through Scroll, with ValueChanged raised once when the drag ends in
 * OnMouseLeave. Property, size and enable changes go through RefreshScrollBar, which recomputes
 * the area rectangles and repaints with either visual styles or classic ControlStyle drawing.
 */
using System;
using System.Drawing;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Xml.Serialization;
using Janus;
using Janus.Windows; 
using Janus.Windows.ExplorerBar; 
using Janus.Windows.ExplorerBar.Internal; 

namespace Janus.Windows.ExplorerBar
{	internal partial class ExplorerScrollBar : Control
	{
        /// <summary>
        /// Fires RaiseScroll repeatedly while an arrow or page area is held: first after 500 ms,
        /// then every 30 ms.
        /// </summary>
        Timer repeatTimer;
        /// <summary>
        /// Armed by SetHot when an area turns hot; its one tick 50 ms later clears the hot area if
        /// the cursor has left the control.
        /// </summary>
        Timer hotTimer;

        //===================================================
        private ScrollBarType scrollBarType;
        /// <summary>
        /// Created for each paint in PaintScrollBar and set back to null once that paint ends.
        /// </summary>
        private Janus.Windows.ExplorerBar.Internal.ThemeButtonRenderer themeRenderer; //renderer used while painting with visual styles
        /// <summary>
        /// Mutable struct: reading areas[i] into a local gives a copy, so state changes must be
        /// written through the array element.
        /// </summary>
        private struct ScrollArea
        {
            internal bool Pressed;        //should be painted pressed
            internal bool Hot;            //should be painted hot
            internal Rectangle Bounds;    //the scroll-area's rectangle
            internal bool Enabled;		  //the scroll-area isn't disabled
            internal ScrollAreaType AreaType; //The type of this scroll-area

            //-----------------------------------
            internal ScrollArea(ScrollAreaType type)
            {
                //default values
                Pressed = false;
                Hot = false;
                Bounds = Rectangle.Empty;
                AreaType = type;
                Enabled = true;
            }
        }
        private enum ScrollAreaType
        {
            NotSet = 0,
            Arrow = 1,
            Thumb = 2,
            Page = 3
        }
        /// <summary>
        /// Only slots 0 to 4 are filled and hit-tested: 0 is the first arrow, 1 the page before the
        /// thumb, 2 the thumb, 3 the page after it and 4 the last arrow. Handlers switch on these
        /// indices directly.
        /// </summary>
        ScrollArea[] areas = new ScrollArea[10];

        /// <summary>
        /// Value stays between Minimum and MaximumValue, which is Maximum - LargeChange + 1;
        /// because Maximum defaults to int.MaxValue, the layout math widens to long.
        /// </summary>
        int largeChange = 1;			//LargeChange property
        int minimum = 0;				//Minimum property
        int maximum = int.MaxValue;		//Maximum property
        int currentValue = 0;			//Value property
        int smallChange = 1;			//SmallChange property

        //=============================internal fields

        internal int pressedArea = -1;		//which area (if any) is pressed?
        private int hotArea = -1;		//which area (if any) is hot?

        //=============================private fields

        /// <summary>
        /// True when the mouse is dragging the thumb
        /// </summary>
        private bool draggingThumb = false;

        /// <summary>
        /// the coordinate of where did the user press the thumb (the clickpoint is relative to the thumb's start)
        /// </summary>
        private int dragOffset;

        /// <summary>
        /// When dragging, this is the original value of thumb-drag when it began
        /// </summary>
        private int dragStartValue;

        public event ScrollEventHandler Scroll;

        public event EventHandler ValueChanged;

        /// <summary>
        /// Created in InitializeControl. It supplies the brushes and button drawing for the classic
        /// path and decides whether hot tracking and themed painting are used.
        /// </summary>
        private ControlStyle style;
       
        //=================================METHODS

        internal ExplorerScrollBar(ScrollBarType type)
        {
            scrollBarType = type;

            InitializeControl();
        }

        private void InitializeControl()
        {
		    this.repeatTimer = new Timer();
		    this.repeatTimer.Tick += new EventHandler(this.OnRepeatTimerTick);
		    // Double buffering, all painting in WM_PAINT and the empty OnPaintBackground keep the
		    // bar from flickering; Selectable false keeps it from taking focus.
		    base.SetStyle( ControlStyles.DoubleBuffer, true);
		    base.SetStyle( ControlStyles.AllPaintingInWmPaint, true);
		    base.SetStyle( ControlStyles.UserPaint, true);
		    base.SetStyle( ControlStyles.Selectable, false);
		    this.hotTimer = new Timer();
		    this.hotTimer.Enabled = false;
		    this.hotTimer.Interval = 50;
		    this.hotTimer.Tick += new EventHandler(this.OnHotTimerTick);
            style = new ControlStyle(this);
	    }
		
		//=================================PROTECTED

		protected override void OnPaint(PaintEventArgs pe)
        {
			// Without a style there is nothing to draw the areas with, so the client rectangle is
			// only filled in the control color.
			if(style == null) 
			{
				pe.Graphics.FillRectangle(SystemBrushes.Control, base.ClientRectangle);
				return;
			}
			this.PaintScrollBar(pe.Graphics);
		}
		
		protected override void OnPaintBackground(PaintEventArgs e)
        {
		}

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }
		
		public ScrollBarType BarType
		{
			get
			{
				return this.scrollBarType;
			}
			set
			{
				// Undefined values such as a cast integer are rejected; a real change re-lays out
				// the areas for the new orientation.
				if(!Enum.IsDefined(typeof(ScrollBarType), value))
				{
					throw new ArgumentOutOfRangeException();
				}
				if(value != this.scrollBarType)
				{
					this.scrollBarType = value;
					this.RefreshScrollBar();
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
        {
			base.OnMouseDown(e);
			// Only the left button starts presses, drags or repeats.
			if(e.Button != MouseButtons.Left)
			{
				return;
			}
			// A press outside any enabled area gives -1 and does nothing more.
			this.pressedArea = this.GetAreaAt(e.X, e.Y);
			// SetPressed leaves the thumb's Pressed flag false, so a thumb press is tracked
			// through pressedArea and draggingThumb instead.
			this.SetPressed(this.pressedArea, true);
			if(this.pressedArea != -1)
			{
				switch(this.pressedArea)
				{
				case 2:

					this.draggingThumb = true;
            
					// send this Scroll event
					this.OnScroll(new ScrollEventArgs(ScrollEventType.ThumbTrack, this.currentValue));
					// The start value is kept so DragThumb can snap back when the pointer strays
					// too far, and so OnMouseLeave can tell whether the drag moved anything.
					this.dragStartValue = this.currentValue;
					// dragOffset is the pointer's distance from the thumb's leading edge, so the
					// thumb keeps that grip while it is dragged.
					if(this.scrollBarType == ScrollBarType.Vertical)
					{
						this.dragOffset = e.Y - this.areas[2].Bounds.Top;
						return;
					}
					this.dragOffset = e.X - this.areas[2].Bounds.Left;
					return;
				case 0:
				case 1:
				case 3:
				case 4:
					// Arrows and pages scroll one step immediately, then the repeat timer takes
					// over after a 500 ms delay.
					this.RaiseScroll(this.pressedArea);
					this.repeatTimer.Interval = 500;
					this.repeatTimer.Enabled = true;
					return;
				}
				return;
			}
		}
		
		protected void OnRepeatTimerTick(object sender, EventArgs e)
        {
			try
			{
				// A synthetic left-button move at the current cursor position refreshes the
				// Pressed flag. A held page therefore stops repeating once the thumb reaches the
				// pointer, and an arrow stops when the pointer slides off it.
				if(this.pressedArea != -1)
				{
					Point point = Cursor.Position;
					point = this.PointToClient(point);
					this.OnMouseMove(new MouseEventArgs(MouseButtons.Left, 0, point.X, point.Y, 0));
					if(this.areas[this.pressedArea].Pressed)
					{
						this.RaiseScroll(this.pressedArea);
					}
				}
				// After the first 500 ms tick, the repeat rate drops to 30 ms.
				if(this.repeatTimer.Interval != 30)
				{
					this.repeatTimer.Interval = 30;
				}
			}
			catch
			{
			}
		}

		protected void OnHotTimerTick(object sender, EventArgs e)
        {
			try
			{
				Point point = Cursor.Position;
				point = this.PointToClient(point);
				// The hot area is cleared only if the pointer is outside; either way the timer
				// stops after this one check.
				if(!this.ClientRectangle.Contains(point))
				{
					this.UpdateHotArea(true, 0, 0);
				}
				this.hotTimer.Enabled = false;
			}
			catch
			{
			}
		}

		protected override void OnResize(EventArgs e)
        {
			base.OnResize(e);
			// The thickness is forced to the system scroll bar size. Assigning it raises another
			// resize, which does the layout, so this pass returns early.
			if(this.scrollBarType == ScrollBarType.Vertical)
			{
				if(this.Width != SystemInformation.VerticalScrollBarWidth)
				{
					this.Width = SystemInformation.VerticalScrollBarWidth;
					return;
				}
			}
			else if(this.Height != SystemInformation.HorizontalScrollBarHeight)
			{
				this.Height = SystemInformation.HorizontalScrollBarHeight;
				return;
			}
			this.RefreshScrollBar();
		}
		
		public int LargeChange
        {
			get
			{
				return this.largeChange;
			}
			set
			{
				// Negative sizes are treated as zero. LargeChange sets both the thumb length and
				// MaximumValue, so a change re-lays out the bar.
				if(value < 0)
				{
					value = 0;
				}
				if(value != this.largeChange)
				{
					this.largeChange = value;
					this.RefreshScrollBar();
				}
			}
		}
		
		public int Minimum
        {
			get
			{
				return this.minimum;
			}
			set
			{
				if(value != this.minimum)
				{
					this.minimum = value;
					// Raising the minimum above the current value pulls Value up through its
					// setter, which raises ValueChanged.
					if(this.currentValue < this.minimum)
					{
						this.Value = this.minimum;
					}
					this.RefreshScrollBar();
				}
			}
		}
		
		public int Maximum
        {
			get
			{
				return this.maximum;
			}
			set
			{
				if(value != this.maximum)
				{
					this.maximum = value;
					// Clamping uses MaximumValue, not Maximum, since a page of LargeChange must
					// still fit.
					if(this.currentValue > this.MaximumValue)
					{
						this.Value = this.MaximumValue;
					}
					this.RefreshScrollBar();
				}
			}
		}
		
		public int Value
        {
			get
			{
				return this.currentValue;
			}
			set
			{
				// Example: Minimum 0, Maximum 99 and LargeChange 10 give MaximumValue 90, so 95 is
				// stored as 90 and -5 as 0. Nothing is raised unless the clamped value differs.
				if(value < this.minimum)
				{
					value = this.minimum;
				}
				if(value > this.MaximumValue)
				{
					value = this.MaximumValue;
				}
				if(value != this.currentValue)
				{
					this.currentValue = value;
					this.OnValueChanged(new EventArgs());
					this.RefreshScrollBar();
				}
			}
		}
		
		public int SmallChange
        {
			get
			{
				return this.smallChange;
			}
			set
			{
				// SmallChange is read only by RaiseScroll, so no re-layout is needed.
				if(value < 0)
				{
					value = 0;
				}
				if(value != this.smallChange)
				{
					this.smallChange = value;
				}
			}
		}

		private int RangeSize { get { return this.maximum - this.minimum + 1; } }
		/// <summary>
		/// Largest Value that still leaves a full LargeChange page inside the range: Maximum 99
		/// with LargeChange 10 gives 90.
		/// </summary>
		private int MaximumValue { get { return this.maximum - this.largeChange + 1; } }
		
		internal void RefreshScrollBar()
        {
			// A hidden bar keeps its old area rectangles until it is refreshed while visible.
			if(!base.Visible)
			{
				return;
			}
			if(scrollBarType == ScrollBarType.Horizontal) LayoutHorizontal();
			else LayoutVertical();
			// Update paints at once rather than waiting for the next WM_PAINT, so the thumb
			// follows drags and repeats immediately.
			base.Invalidate();
			base.Update();
		}
		
		/// <summary>
		/// Lays the five areas out from top to bottom: the up arrow, the page above the thumb, the
		/// thumb, the page below it and the down arrow. The thumb's length is the page's share of
		/// the range and its place the value's share of what is left of the track.
		/// </summary>
		private void LayoutVertical()
		{
			Rectangle r = base.ClientRectangle;
			// Arrows are capped at half the height so the two never overlap on a short bar; the
			// track is whatever lies between them.
			int arrow = Math.Min(SystemInformation.VerticalScrollBarArrowHeight, r.Height / 2);
			Rectangle first = new Rectangle(r.Left, r.Top, r.Width, arrow);
			Rectangle last = new Rectangle(r.Left, r.Bottom - arrow, r.Width, arrow);
			int track = last.Top - first.Bottom;
			int thumb, position;
			this.MeasureThumb(track, SystemInformation.VerticalScrollBarThumbHeight, out thumb, out position);
			Rectangle thumbBounds = new Rectangle(r.Left, first.Bottom + position, r.Width, thumb);
			// Each page area runs from an arrow to the thumb and is empty when the thumb touches
			// that arrow; SetAreas then disables it.
			this.SetAreas(first, Rectangle.FromLTRB(r.Left, first.Bottom, r.Right, thumbBounds.Top), thumbBounds,
				Rectangle.FromLTRB(r.Left, thumbBounds.Bottom, r.Right, last.Top), last);
		}

		/// <summary>
		/// The same layout from left to right.
		/// </summary>
		private void LayoutHorizontal()
		{
			Rectangle r = base.ClientRectangle;
			// Same half-size cap as the vertical layout, applied to the width.
			int arrow = Math.Min(SystemInformation.HorizontalScrollBarArrowWidth, r.Width / 2);
			Rectangle first = new Rectangle(r.Left, r.Top, arrow, r.Height);
			Rectangle last = new Rectangle(r.Right - arrow, r.Top, arrow, r.Height);
			int track = last.Left - first.Right;
			int thumb, position;
			this.MeasureThumb(track, SystemInformation.HorizontalScrollBarThumbWidth, out thumb, out position);
			Rectangle thumbBounds = new Rectangle(first.Right + position, r.Top, thumb, r.Height);
			this.SetAreas(first, Rectangle.FromLTRB(first.Right, r.Top, thumbBounds.Left, r.Bottom), thumbBounds,
				Rectangle.FromLTRB(thumbBounds.Right, r.Top, last.Left, r.Bottom), last);
		}

		/// <summary>
		/// Returns the thumb's length and its offset from the start of the track. Long arithmetic
		/// keeps Maximum - Minimum + 1 from overflowing with the default int.MaxValue maximum.
		/// Example: track 100, range 0 to 99 and LargeChange 50 give a thumb of 50 if that meets
		/// the system minimum, and span 50. Value 25 then places the thumb at (100 - 50) * 25 / 50
		/// = 25.
		/// </summary>
		private void MeasureThumb(int track, int minimumThumb, out int thumb, out int position)
		{
			long range = (long)this.maximum - this.minimum + 1;
			long span = (long)this.MaximumValue - this.minimum;
			thumb = range > 0 ? (int)Math.Min(track, (long)track * this.largeChange / range) : track;
			// The system minimum thumb length is applied, but never beyond the track itself.
			thumb = Math.Max(thumb, Math.Min(track, minimumThumb));
			// With no room to scroll (span 0 or less), the thumb sits at the start of the track.
			position = span > 0 ? (int)((long)(track - thumb) * (this.currentValue - this.minimum) / span) : 0;
		}

		private void SetAreas(Rectangle firstArrow, Rectangle firstPage, Rectangle thumb, Rectangle lastPage, Rectangle lastArrow)
		{
			Rectangle[] bounds = new Rectangle[] { firstArrow, firstPage, thumb, lastPage, lastArrow };
			// Areas are enabled only when the control is enabled and MaximumValue exceeds Minimum;
			// disabled or empty areas are neither painted nor hit-tested.
			bool enabled = base.Enabled && this.MaximumValue > this.minimum;
			for (int i = 0; i < bounds.Length; i++)
			{
				this.areas[i].Bounds = bounds[i];
				this.areas[i].AreaType = i == 2 ? ScrollAreaType.Thumb : (i == 0 || i == 4 ? ScrollAreaType.Arrow : ScrollAreaType.Page);
				this.areas[i].Enabled = enabled && !bounds[i].IsEmpty;
			}
		}

		/// <summary>
		/// The bar tells its owner of a new value through ValueChanged.
		/// </summary>
		internal void AddScrollHandler(EventHandler handler)
		{
			this.ValueChanged += handler;
		}

		private void PaintPageArea(Graphics graphics, int areaIndex)
        {
			// A pressed page paints solid black; a disabled one is not painted at all.
			ScrollArea area = this.areas[areaIndex];
			if(!area.Enabled)	return;
			if(area.Pressed)
			{
				Brush brush = new SolidBrush(Color.Black);
				graphics.FillRectangle(brush, area.Bounds);
				brush.Dispose();
				brush = null;
				return;
			}
			graphics.FillRectangle(style.GetScrollBarBrush(), area.Bounds);
		}
		
		private void PaintScrollBar(Graphics graphics)
        {
			// Visual styles are tried only when the style asks for flat focus rectangles and the
			// system uses them. The renderer lives for this one paint, and classic drawing is used
			// if its theme fails to open.
			if(style.GetUseFlatFocusRectangles() && VisualRenderer.UsesVisualStyles(false))
			{
				themeRenderer = new Janus.Windows.ExplorerBar.Internal.ThemeButtonRenderer();
				if(themeRenderer.IsThemeOpen)
				{
					this.PaintThemed(graphics);
					themeRenderer.CloseTheme();
					themeRenderer = null;
					return;
				}
				themeRenderer.CloseTheme();
				themeRenderer = null;
			}
			this.PaintClassic(graphics);
		}

		//Paints the Scrollbar's area
		private void PaintClassic(Graphics graphics)
        {
			this.PaintButtonArea(graphics, 0);
			this.PaintButtonArea(graphics, 4);
			this.PaintButtonArea(graphics, 2);
			this.PaintPageArea(graphics, 1);
			this.PaintPageArea(graphics, 3);
		}

		//Paints the Scrollbar's area using visual styles
		private bool PaintThemed(Graphics graphics)
        {
			ScrollArea scrollInfo;
			// On a disabled control the thumb is skipped, while arrows and pages are still drawn
			// with the disabled flag.
			bool isDisabled = !base.Enabled;
	
			if (scrollBarType == ScrollBarType.Vertical)
			{
				scrollInfo = areas[0];
				if(scrollInfo.Enabled) themeRenderer.DrawPartOneFirstButton(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[4];
				if(scrollInfo.Enabled) themeRenderer.DrawPartOneSecondButton(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[2];
				if(scrollInfo.Enabled && !isDisabled) themeRenderer.DrawPartsThreeAndNine(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed);
				scrollInfo = areas[1];
				if(scrollInfo.Enabled) themeRenderer.DrawPartSix(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[3];
				if(scrollInfo.Enabled) themeRenderer.DrawPartSeven(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
			}
			else
			{
				scrollInfo = areas[0];
				if(scrollInfo.Enabled) themeRenderer.DrawPartOneThirdButton(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[4];
				if(scrollInfo.Enabled) themeRenderer.DrawPartOneFourthButton(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[2];
				if(scrollInfo.Enabled && !isDisabled) themeRenderer.DrawPartsTwoAndEight(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed);
				scrollInfo = areas[1];
				if(scrollInfo.Enabled) themeRenderer.DrawPartFour(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
				scrollInfo = areas[3];
				if(scrollInfo.Enabled) themeRenderer.DrawPartFive(graphics, scrollInfo.Bounds, scrollInfo.Hot, scrollInfo.Pressed, isDisabled);
			}
			// Always reports success; PaintScrollBar ignores the result.
			return true;
		}

		//Paints an arrow or thumb area
		private void PaintButtonArea(Graphics graphics, int areaIndex)
        {
			ScrollArea area = this.areas[areaIndex];
			style.UseFlatFocusRectangles();
			style.UseFlatFocusRectangles();
			if(!area.Enabled)
			{
				return;
			}
			bool pressed = area.Pressed;
			// With PopUp appearance, a pressed thumb is drawn unpressed.
			if(pressed && area.AreaType == ScrollAreaType.Thumb && style.ButtonAppearance == ScrollBarAppearance.PopUp)
			{
				pressed = false;
			}
			style.DrawButton(graphics, area.Bounds, area.Hot, pressed);
			// Only the arrows get a glyph, -1 for the first and 1 for the last; the thumb is just
			// the button face.
			switch(areaIndex)
			{
			case 0:
				if(this.scrollBarType == ScrollBarType.Vertical)
				{
					style.DrawScrollButton(graphics, area.Bounds, -1, area.Pressed, area.Hot, base.Enabled);
				}
				else
				{
					style.DrawToolButtonArrow(graphics, area.Bounds, -1, area.Pressed, area.Hot, base.Enabled);
				}
                break;
			case 4:
				if(this.scrollBarType == ScrollBarType.Vertical)
				{
					style.DrawScrollButton(graphics, area.Bounds, 1, area.Pressed, area.Hot, base.Enabled);
				}
				else
				{
					style.DrawToolButtonArrow(graphics, area.Bounds, 1, area.Pressed, area.Hot, base.Enabled);
				}
				break;
			}
		}
		
		/// <summary>
		/// Same clamp as the Value setter, but it stores and raises nothing.
		/// </summary>
		private int ClampValue(int newValue)
		{
			if(newValue < this.minimum)
			{
				newValue = this.minimum;
			}
			if(newValue > this.MaximumValue)
			{
				newValue = this.MaximumValue;
			}
			return newValue;
		}
		
		/// <summary>
		/// Maps an area index to a scroll event and a proposed value; OnScroll then applies it
		/// through Value. Index 5 is not an area but marks the end of a thumb drag. Example: Value
		/// 10 with SmallChange 1 and area 0 gives SmallDecrement with 9; at Minimum 0 and Value 0
		/// it gives 0, and Value does not change.
		/// </summary>
		private void RaiseScroll(int areaIndex)
        {
			int newValue = this.currentValue;
			ScrollEventArgs scrollEventArgs;
			switch(areaIndex)
			{
			case 0:
				newValue = this.ClampValue(this.currentValue - this.smallChange);
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.SmallDecrement, newValue);
				break;
			case 4:
				newValue = this.ClampValue(this.currentValue + this.smallChange);
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.SmallIncrement, newValue);
				break;
			case 1:
				newValue = this.ClampValue(this.currentValue - this.largeChange);
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.LargeDecrement, newValue);
				break;
			case 3:
				newValue = this.ClampValue(this.currentValue + this.largeChange);
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.LargeIncrement, newValue);
				break;
			// Thumb events carry the value DragThumb already stored, so the Value setter sees no
			// change and raises no ValueChanged.
			case 2:
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.ThumbTrack, this.currentValue);
				break;
			case 5:
				scrollEventArgs = new ScrollEventArgs(ScrollEventType.EndScroll, this.currentValue);
				break;
			default:
				return;
			}
			this.OnScroll(scrollEventArgs);
		}
		
		protected override void OnMouseMove(MouseEventArgs e)
        {
			base.OnMouseMove(e);
			// While dragging, every move goes to DragThumb and no hot tracking is done.
			if(this.draggingThumb)
			{
				this.DragThumb(e.X, e.Y);
				return;
			}
			// Moving off the pressed area unpresses it and moving back re-presses it; the repeat
			// timer scrolls only while it is pressed.
			if(e.Button == MouseButtons.Left && this.pressedArea != -1)
			{
				int areaIndex = this.GetAreaAt(e.X, e.Y);
				if (areaIndex != pressedArea)
				{
					this.SetPressed(this.pressedArea, false);
				}
				else
				{
					this.SetPressed(this.pressedArea, true);
				}
			}
			// Hot tracking follows only moves made with no button held.
			if(e.Button == MouseButtons.None)
			{
				this.UpdateHotArea(false, e.X, e.Y);
			}
		}

		/// <summary>
		/// Turns a pointer position into a value while the thumb is pressed. Inside a tolerance
		/// rectangle around the bar, the value follows the pointer; outside it, the value snaps
		/// back to dragStartValue.
		/// </summary>
		private void DragThumb(int x, int y)
        {
			Rectangle rectangle;
			Rectangle clientRectangle = base.ClientRectangle;
			if(this.pressedArea == 2)
			{
				int trackLength;
				int thumbPosition;
				int newValue;
				if(this.scrollBarType == ScrollBarType.Vertical)
				{
					// The tolerance extends eight bar widths to each side and two arrow heights
					// past each end.
					rectangle = Rectangle.Inflate(clientRectangle, clientRectangle.Width * 8, SystemInformation.VerticalScrollBarArrowHeight * 2);
					if(rectangle.Contains(x, y))
					{
						// The length used is the whole track between the arrows. Example: track
						// 100, thumb top at 50 and range 0 to 99 give 0 + (int)(99 * 0.5) = 49,
						// which is then clamped to MaximumValue.
						trackLength = this.areas[4].Bounds.Top - this.areas[0].Bounds.Bottom;
						thumbPosition = y - this.dragOffset - this.areas[0].Bounds.Bottom;
						if(thumbPosition < 0)
						{
							thumbPosition = 0;
						}
						if(thumbPosition > trackLength)
						{
							thumbPosition = trackLength;
						}
						float ratio = ((float) thumbPosition) / ((float) trackLength);
						newValue = this.minimum + (int)((this.maximum - this.minimum) * ratio);
						if(newValue < this.minimum)
						{
							newValue = this.minimum;
						}
						if(newValue > this.MaximumValue)
						{
							newValue = this.MaximumValue;
						}
						if(newValue != this.currentValue)
						{
							// The value is stored directly rather than through Value, so
							// ValueChanged waits until OnMouseLeave ends the drag; owners see
							// progress only through Scroll.
							this.currentValue = newValue;
							this.RefreshScrollBar();
							this.RaiseScroll(2);
							return;
						}
					}
					else
					{
						this.currentValue = this.dragStartValue;
						this.RefreshScrollBar();
						this.RaiseScroll(2);
						return;
					}
				}
				else
				{
					// The horizontal tolerance is two arrow widths past each end and eight bar
					// heights above and below.
					rectangle = Rectangle.Inflate(base.ClientRectangle, SystemInformation.HorizontalScrollBarArrowWidth * 2, base.ClientRectangle.Height * 8);
					if(rectangle.Contains(x, y))
					{
						trackLength = this.areas[4].Bounds.Left - this.areas[0].Bounds.Right;
						thumbPosition = x - this.dragOffset - this.areas[0].Bounds.Right;
						if(thumbPosition < 0)
						{
							thumbPosition = 0;
						}
						if(thumbPosition > trackLength)
						{
							thumbPosition = trackLength;
						}
						float ratio2 = ((float) thumbPosition) / ((float) trackLength);
						// Here the counted range includes Maximum, so track 100, position 50 and
						// range 0 to 99 give 50.
						newValue = this.minimum + (int)((this.maximum - this.minimum + 1) * ratio2);
						if(newValue < this.minimum)
						{
							newValue = this.minimum;
						}
						if(newValue > this.MaximumValue)
						{
							newValue = this.MaximumValue;
						}
						if(newValue != this.currentValue)
						{
							this.currentValue = newValue;
							this.RefreshScrollBar();
							this.RaiseScroll(2);
							return;
						}
					}
					else
					{
						this.currentValue = this.dragStartValue;
						this.RefreshScrollBar();
						this.RaiseScroll(2);
					}
				}
			}
		}
		
		protected override void OnMouseUp(MouseEventArgs e)
        {
			base.OnMouseUp(e);
			// Releasing a button runs the same cleanup as leaving: the drag ends, hot and pressed
			// states clear and repeating stops.
			this.OnMouseLeave(new EventArgs());
		}
		
		/// <summary>
		/// Takes screen coordinates, so callers outside the control can hit-test without converting
		/// first.
		/// </summary>
		internal int GetAreaAt(Point screenPoint)
        {
			screenPoint = base.PointToClient(screenPoint);
			return this.GetAreaAt(screenPoint.X, screenPoint.Y);
		}
		
		private int GetAreaAt(int x, int y)
        {
			// Only the five laid-out areas are searched, and disabled ones are skipped; -1 means
			// no area.
			int first = 0;
			int last = 4;
			for(int i = first; i <= last; i++)
			{
				ScrollArea scrollInfo = this.areas[i];
				if(scrollInfo.Enabled && scrollInfo.Bounds.Contains(x, y))
				{
					return i;
				}
			}
			return -1;
		}

		private void UpdateHotArea(bool clear, int x, int y)
        {
			// Otherwise no area is ever marked hot and the hot timer never starts.
			if(!this.style.DrawControlAsDisabled())
			{
				return;
			}
			if(clear)
			{
				this.SetHot(this.hotArea, false);
				this.hotArea = -1;
				return;
			}
			int areaIndex = this.GetAreaAt(x, y);
			if(areaIndex != this.hotArea)
			{
				this.SetHot(this.hotArea, false);
				this.hotArea = areaIndex;
				this.SetHot(this.hotArea, true);
			}
		}

		protected override void OnMouseLeave(EventArgs e)
        {
			base.OnMouseLeave(e);
			// A drag that moved the value ends with EndScroll and then an explicit ValueChanged,
			// since DragThumb stored the value without going through the setter.
			if(this.draggingThumb)
			{
				this.draggingThumb = false;
				if(this.pressedArea == 2 && this.currentValue != this.dragStartValue)
				{
					this.RaiseScroll(5);
					this.OnValueChanged(new EventArgs());
				}
			}
			this.UpdateHotArea(true, 0, 0);
			this.SetPressed(this.pressedArea, false);
			this.pressedArea = -1;
			this.repeatTimer.Enabled = false;
		}
		
		/// <summary>
		/// Ignored for -1, a disabled control or a disabled area. Only the changed area is
		/// repainted; setting an area hot arms the hot timer, and clearing it disarms the timer.
		/// </summary>
		private void SetHot(int areaIndex, bool hot)
        {
			if(areaIndex == -1 || !base.Enabled)
			{
				return;
			}
			// area is a copy of the struct, so the flag is written through the array.
			ScrollArea area = this.areas[areaIndex];
			if(area.Hot == hot || !area.Enabled)
			{
				return;
			}
			this.areas[areaIndex].Hot = hot;
			if( style != null && style.DrawControlAsDisabled())
			{
				base.Invalidate(area.Bounds);
				base.Update();
			}
			this.hotTimer.Enabled = hot;
		}
		
		/// <summary>
		/// The thumb's Pressed flag can be cleared but never set, so the thumb is never drawn
		/// pressed; the area is still repainted.
		/// </summary>
		internal void SetPressed(int areaIndex, bool pressed)
        {
			if(areaIndex == -1)
			{
				return;
			}
			ScrollArea area = this.areas[areaIndex];
			if(area.Pressed == pressed)
			{
				return;
			}
			if(area.AreaType != ScrollAreaType.Thumb || !pressed)
			{
				this.areas[areaIndex].Pressed = pressed;
			}
			if(area.Enabled)
			{
				base.Invalidate(this.areas[areaIndex].Bounds);
				base.Update();
			}
		}
		
		/// <summary>
		/// Scroll handlers run before the value is applied, so a handler that changes e.NewValue
		/// changes what Value receives, after the usual clamping.
		/// </summary>
		protected virtual void OnScroll(ScrollEventArgs e)
        {
			if(this.Scroll != null)
			{
				this.Scroll(this, e);
			}
			this.Value = e.NewValue;
		}
		
		protected virtual void OnValueChanged(EventArgs e)
        {
			if(this.ValueChanged != null)
			{
				this.ValueChanged(this, e);
			}
		}

		/// <summary>
		/// Lets another control hand a press to the bar at the given client coordinates, then
		/// captures the mouse so the following moves and the release come here. The UI permission
		/// is asserted only around the capture and reverted in finally.
		/// </summary>
		internal void SimulateMouseDown(MouseEventArgs e, int x, int y)
        {
			e = new MouseEventArgs(e.Button, e.Clicks, x, y, e.Delta);
			this.OnMouseDown(e);
			UIPermission uIPermission = new UIPermission(UIPermissionWindow.AllWindows);
			uIPermission.Assert();
			try
			{
				base.Capture = true;
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}
		
		protected override void OnEnabledChanged(EventArgs e)
        {
			// Hot and pressed states are cleared and the areas re-laid out, since SetAreas ties
			// each area's Enabled flag to the control's.
			base.OnEnabledChanged(e);
			this.SetHot(this.hotArea, false);
			this.SetPressed(this.pressedArea, false);
			this.RefreshScrollBar();
		}
		
		protected override void OnVisibleChanged(EventArgs e)
        {
			base.OnVisibleChanged(e);
		}
		
		/// <summary>
		/// The ControlStyle made in InitializeControl; there is no setter.
		/// </summary>
		public ControlStyle Style
		{
			get
			{
				return this.style;
			}
		}
	}
}
