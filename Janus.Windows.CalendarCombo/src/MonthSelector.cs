/*
 * Shows a pop-up list of seven consecutive months, lets the user pick one by moving the captured
 * mouse over it, and reports the choice to the calendar when the button is released. Drop sizes
 * the list from a header height, places the given month in the fourth row and captures the mouse.
 * OnMouseMove maps the pointer to a row; above or below the list it scrolls and starts a timer
 * that keeps scrolling. FirstMonth enforces the MinDate/MaxDate limits, and UnDrop passes
 * SelectedMonth to Calendar.OnDayClick.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Resources;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	internal class MonthSelector : Control
	{
        protected Timer scrollTimer;
		internal Calendar calendar;
		public DateTime UpperLimit;
		public DateTime LowerLimit;
        private int scrollDirection;
        protected int itemHeight;
		internal bool isDropped;
		internal Color borderColor;
		internal CalendarFormatStyle selectedStyle;
        private object selectedMonth;
        internal DateTime firstMonth;
		internal MonthSelector()
		{
			// The limits start one month inside the DateTime range, so FirstMonth's checks begin
			// inside it.
			this.UpperLimit = DateTime.MaxValue.AddMonths(-1);
			this.LowerLimit = DateTime.MinValue.AddMonths(1);
			this.InitializeComponent();
			// OnPaint fills every row and draws the border itself, so background erasing is turned
			// off and painting is double-buffered.
			this.SetStyle(System.Windows.Forms.ControlStyles.Opaque, true);
			this.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
            this.SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, true);
            this.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
		}

		private void InitializeComponent()
		{
			this.scrollTimer = new Timer();
			this.scrollTimer.Interval = 150;
			this.scrollTimer.Tick += new EventHandler(this.OnScrollTimerTick);
			this.TabIndex = 0;
			this.Size = new Size(0, 0);
		}

		protected void OnScrollTimerTick(object sender, EventArgs e)
		{
			// Each 150 ms tick moves the list one month in scrollDirection; FirstMonth ignores a
			// move that breaks the limits.
			this.FirstMonth = firstMonth.AddMonths(scrollDirection);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);
			Rectangle cr = this.ClientRectangle;
			scrollDirection = 0;
			if (cr.Contains(e.X, e.Y))
			{
				// The row index is the offset from the top divided by the row height: with
				// itemHeight 20 and the pointer 45 pixels down, row 2 is selected, which is
				// firstMonth plus two months.
				int delta = e.Y - cr.Top;
				int max = delta / itemHeight;
                this.SelectedMonth = firstMonth.AddMonths(max);
			}
			else
			{
                // Outside the list the selection becomes DateTime.MinValue rather than null.
                // Scrolling starts only directly above or below the list; to its left or right it
                // stays off.
                this.SelectedMonth = DateTime.MinValue;
				try
				{
					if (e.Y < cr.Top)
					{
						scrollDirection = -1;
						this.FirstMonth = firstMonth.AddMonths(-1);
					}
					else if (e.Y > cr.Bottom)
					{
						scrollDirection = 1;
						this.FirstMonth = firstMonth.AddMonths(1);
					}
				}
				catch 
				{
                    // AddMonths throws beyond the DateTime range; scrolling then stops and the
                    // list keeps its first month.
                    scrollDirection = 0;
					this.FirstMonth = firstMonth;
				}
			}
			this.scrollTimer.Enabled = (scrollDirection != 0);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp (e);
            UnDrop(false);
		}
		/// <summary>
		/// Stops scrolling, releases the capture taken by Drop and hands the current selection to
		/// the calendar. That selection is null, a row's month, or DateTime.MinValue when released
		/// outside the list.
		/// </summary>
		internal virtual void UnDrop(bool cancel)
		{
			this.scrollTimer.Enabled = false;
            PaintHelper.SetCapture(this, false);
			this.isDropped = false;
			if (this.calendar != null)
			{
				this.calendar.OnDayClick(this.selectedMonth);
			}
		}

		internal virtual void Drop(System.Drawing.Point location, System.Drawing.Size szHeader, System.DateTime month)
		{
			this.isDropped = true;
			// The row height comes from the header, and the control is seven rows plus two border
			// pixels tall, so a 20-pixel header gives 142. The first row is three months before
			// the given one, placing it in the middle row.
			this.itemHeight = szHeader.Height;
			location.Y -= itemHeight * 3 + 1;
			szHeader.Height *= 7;
			szHeader.Height += 2;
            this.Size = szHeader;
            firstMonth = month.AddMonths(-3);
            this.Dock = DockStyle.Fill;
			this.Location = new Point(0, 0);
            this.Show();
            Visible = true;
            // Capturing the mouse makes moves and the release outside the list still arrive here.
            PaintHelper.SetCapture(this, true);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Rectangle clientRectangle;
			Brush whiteBrush;
			Brush backBrush;
			DateTime dt;
			StringFormat sf = new StringFormat();
			sf.Alignment = StringAlignment.Center;
            sf.LineAlignment = StringAlignment.Center;
			sf.FormatFlags = StringFormatFlags.NoWrap | StringFormatFlags.NoClip;
			whiteBrush = new SolidBrush(this.ForeColor);
			backBrush = new SolidBrush(this.BackColor);
			int yy;
			clientRectangle = this.ClientRectangle;
			// Rows start one pixel below the top, inside the border drawn after them.
			yy = clientRectangle.Top + 1;
			dt = firstMonth;
			for (int i = 0; i < 7; i++, yy += this.itemHeight, dt = dt.AddMonths(1))
			{
				Rectangle r = new Rectangle(
					clientRectangle.Left,
					yy,
					clientRectangle.Width,
					itemHeight);

				// A row is highlighted when its month and year match the selection; the day is
				// ignored.
				if (this.selectedMonth != null && dt.Month == ((DateTime)this.selectedMonth).Month && dt.Year == ((DateTime)this.selectedMonth).Year)
				{
					e.Graphics.FillRectangle(this.selectedStyle.GetBackgroundBrush(r), r);
                    e.Graphics.DrawString(dt.ToString("MMMM yyyy", Application.CurrentCulture), this.Font, this.selectedStyle.GetForeBrush(SystemColors.Highlight), r, sf);
				}
				else
				{
					e.Graphics.FillRectangle(backBrush, r);
                    e.Graphics.DrawString(dt.ToString("MMMM yyyy", Application.CurrentCulture), this.Font, whiteBrush, r, sf);
				}
			}
            if (whiteBrush != null)
            {
                whiteBrush.Dispose();
                whiteBrush = null;
            }
            if (backBrush != null)
            {
                backBrush.Dispose();
                backBrush = null;
            }
			Pen borderPen = new Pen(borderColor);
			PaintHelper.DrawFlatBorder(e.Graphics, borderPen, ClientRectangle);
            if (borderPen != null)
            {
                borderPen.Dispose();
                borderPen = null;
            }
            selectedStyle.DisposeResources();
		}

        internal object SelectedMonth
        {
            get
            {
                return selectedMonth;
            }
            set
            {
                // Only null or a DateTime is accepted; any other type throws ArgumentException.
                // Invalidate followed by Update repaints at once.
                if (value != null && !(value is DateTime))
                    throw new ArgumentException();
                if (this.selectedMonth != value)
                {
                    this.selectedMonth = value;
                    this.Invalidate();
                    this.Update();
                }
            }
        }
		internal DateTime FirstMonth
		{
			get
			{
	            return firstMonth;
			}
			set
			{
	            if (this.firstMonth != value)
				{
	                // A new first row is accepted only while the last row (first plus six months)
	                // stays at or before UpperLimit and the middle row (first plus three) at or
	                // after LowerLimit. Otherwise the assignment is ignored without error.
	                if (value.AddMonths(6) <= this.UpperLimit && value.AddMonths(3) >= this.LowerLimit)
	                {
	                    firstMonth = value;
	                    this.Invalidate();
	                    this.Update();
	                }
				}
			}
		}
	
		// The members the Calendar sets before dropping the list and reads back: the month it
		// starts on (the selected one), the style of the selected row, the border color, and the
		// limits of the months offered.
		internal void Start(DateTime month)
		{
			// Sets the fields directly, with no limit check and no repaint, so the month sits in
			// the fourth row.
			this.selectedMonth = month;
			this.firstMonth = month.AddMonths(-3);
		}

		internal object Value
		{
			get { return this.SelectedMonth; }
		}

		internal CalendarFormatStyle DayStyle
		{
			get { return this.selectedStyle; }
			set { this.selectedStyle = value; }
		}

		internal Color hostColor
		{
			get { return this.borderColor; }
			set { this.borderColor = value; }
		}

		internal DateTime MinDate
		{
			get { return this.LowerLimit; }
			set { this.LowerLimit = value; }
		}

		internal DateTime MaxDate
		{
			get { return this.UpperLimit; }
			set { this.UpperLimit = value; }
		}

		internal bool IsDropped
		{
			get { return this.isDropped; }
		}
	}
}
