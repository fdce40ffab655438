using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D ;

namespace Janus.Windows.Schedule 
{
	/// <summary>
	/// Drop-down month picker: seven rows of months, scrolled by dragging the mouse above or below
	/// the list.
	/// </summary>
	internal class MonthPicker : Control
	{
		protected Timer _timer ;
		internal Calendar _calendar ;
		/// <summary>
		/// The limits sit one month inside DateTime's range, so AddMonths on a displayed month
		/// cannot overflow.
		/// </summary>
		public DateTime _maxDate = DateTime.MaxValue.AddMonths(-1) ;
		public DateTime _minDate = DateTime.MinValue.AddMonths(1) ;
	
		/// <summary>
		/// Month step applied on each timer tick: -1, 0 or +1 depending on where the mouse is
		/// relative to the list.
		/// </summary>
		private int _adjust = 0;
		private bool _dispose ;
		protected int _rowHeight ;
		internal bool _isDropped;
		internal Color _lineColor;

		private DropDownForm _window;
		internal ScheduleFormatStyle _windowStyle;
		private object _selectedValue ;
		internal DateTime _displayMonth ;
		private Calendar.MonthRelationToMouse _relationToMouse ;
		// Told the chosen month when the list closes.
		internal Calendar.CalendarSelObject _selectionCallback;
	
		internal MonthPicker()
		{
			this.InitializeComponents(); 
			// The control paints its whole area itself and double-buffers it, so the background is
			// never erased first.
			this.SetStyle(ControlStyles.Opaque,true);
			this.SetStyle(ControlStyles.UserPaint, true);
			this.SetStyle(ControlStyles.DoubleBuffer,true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			this.SetStyle(ControlStyles.Selectable, true);
		}

		protected override void Dispose(bool disposing)
		{		
			_calendar = null ;
			base.Dispose(disposing);
		}
	
		/// <summary>
		/// initialize control and child controls
		/// </summary>
		private void InitializeComponents()
		{	//Timer for updating control
			_timer = new Timer();
			// While the mouse stays outside the list, the displayed months scroll one month every
			// 150 ms.
			_timer.Interval = 150;
			_timer.Tick += new EventHandler(_Tick);
			
			this.TabIndex=0;
			this.Size=new Size (0,0);
		}


	  
		/// <summary>
		/// Executed when the Timer's Tick event is called
		/// impliments programmatic scrolling by incrementing the month offset 
		/// every timer interval when the user is selecting a month outside the viewable area
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		protected void _Tick (object sender, EventArgs e)
		{
			this._DisplayMonth(_displayMonth.AddMonths(_adjust)) ;
		}
	
		/// <summary>
		/// When the mouse is over the bounds, impliments the 
		/// position of the mouse to the current months
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			Rectangle clientRect=this.ClientRectangle;
			// Reset on every move so scrolling stops as soon as the mouse comes back over the
			// list.
			_adjust = 0;
			if(clientRect.Contains(e.X,e.Y)) 
			{
				int y = e.Y- clientRect.Top;
				// Row index under the mouse, counted from the first displayed month; row 2 selects
				// _displayMonth plus two months.
				int newRowIndex= (int) (y) / _rowHeight;
				this._SelectedValue = _displayMonth.AddMonths(newRowIndex);
			}
			else
			{
				// Outside the list nothing is selected, so releasing the mouse there picks no
				// month.
				this._SelectedValue = DateTime.MinValue;
			
				try 
				{
					if (e.Y < clientRect.Top)
					{	
						_adjust = -1 ;
						this._DisplayMonth (_displayMonth.AddMonths(-1)) ;
					}
					else if (e.Y > clientRect.Bottom)
					{
						_adjust = 1;
						this._DisplayMonth (_displayMonth.AddMonths(1));
					}
				}
				catch
				{
					_adjust = 0 ;
					this._DisplayMonth (_displayMonth) ;
				}
			}
			// The timer runs only while a scroll direction is set.
			_timer.Enabled= (_adjust != 0 ? true : false) ;
		}


		/// <summary>
		/// Ends the drop-down process when the mouse is released
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseUp( MouseEventArgs e) 
		{
			base.OnMouseUp(e);
			this.UnDrop(false) ;
		}


		/// <summary>
		/// Closes and hids the control
		/// </summary>
		/// <param name="cancel"></param>
		internal Calendar Calendar
		{
			get { return _calendar; }
			set { _calendar = value; }
		}

		internal DateTime MinDate
		{
			get { return _minDate; }
			set { _minDate = value; }
		}

		internal DateTime MaxDate
		{
			get { return _maxDate; }
			set { _maxDate = value; }
		}

		internal bool IsDropped
		{
			get { return _isDropped; }
		}

		internal void SetSelectionCallback(Calendar.CalendarSelObject callback)
		{
			_selectionCallback = callback;
		}

		internal virtual void UnDrop (bool cancel)
		{
			// Guards against reentry while _CloseDropDown is tearing the window down, since hiding
			// it can call back into UnDrop.
			if (_dispose) { return ; }
					
			_timer.Enabled = false ;
			Utilities.SetCapture(this, false) ;
			_CloseDropDown(cancel);
			_isDropped=false;
			// The calendar receives the final selection, which is DateTime.MinValue when the mouse
			// was released outside the list.
			if (_calendar != null) { _calendar.YearSelectionChanged(_selectedValue) ; }
			}

		/// <summary>
		/// Hides and closes the drop down control
		/// </summary>
		/// <param name="cancel"></param>
		internal void _CloseDropDown (bool cancel)
		{
			if (!_dispose) 
			{
				// Set for the duration of the teardown so nested UnDrop calls return at once.
				_dispose = true;
				_window.Hide();
				this.Hide();
				_window.Controls.Remove(this);
				_window.Dispose();
				_window = null;
				_dispose = false ;
			}
		}

	
		/// <summary>
		/// Initializes and displays the drop-down control
		/// </summary>
		/// <param name="location"></param>
		/// <param name="szHeader"></param>
		/// <param name="month"></param>
		internal virtual void Drop (Point location , Size szHeader, DateTime month)
		{
			
			_isDropped=true;
			_rowHeight=szHeader.Height;
			// Moves the window up by three rows so the current month sits in the middle of the
			// seven rows, plus one pixel for the border.
			location.Y=location.Y-_rowHeight*3-1;
			// Seven rows plus two pixels for the border line; a 20 pixel header gives a height of
			// 142.
			szHeader.Height=szHeader.Height*7+2 ;
		
			Size= szHeader  ;
			// The first row shows three months before the given one, so that month lands in row 3.
			_displayMonth = month.AddMonths (-3) ;
		
			_window = new DropDownForm();
			_window._CloseDropDown = new CloseDropDownHandler (UnDrop) ;
		
			_window.Controls.Add(this);
			Dock =DockStyle.Fill  ;
			Location = new Point(0,0);
			_window.Location = location ;
			_window.Size=new Size (this.Width, this.Height);
		
			this.Show();
			_window.Show();
			_window.TopMost=true;
			Visible=true;
		
			// Captures the mouse so moves and the release outside the window still reach this
			// control.
			Utilities.SetCapture(this, true);
		}
	  	
		/// <summary>
		/// Shows the available months to the user
		/// </summary>
		/// <param name="g">graphis object</param>
		private void ShowDrop (Graphics g)
		{
			StringFormat  sf = new StringFormat();

			sf.Alignment = StringAlignment.Center ;
			sf.LineAlignment = StringAlignment.Center ;
			sf.FormatFlags = StringFormatFlags.NoWrap |  StringFormatFlags.NoClip ;
			
			Brush  f = new SolidBrush (this.ForeColor) ;
			Brush b = new SolidBrush ( this.BackColor) ;
			Rectangle bounds = this.ClientRectangle;
			int y = bounds.Top + 1;
				
			DateTime dt = _displayMonth ;
			// Paints exactly seven rows, one month per row, starting at _displayMonth.
			for (int i=0;i<7;y=y+_rowHeight, dt = dt.AddMonths(1), i++)
			{
				Rectangle tmp = new Rectangle (bounds.Left, y, bounds.Width, _rowHeight);
				// The selected row matches on month and year only and is drawn highlighted instead
				// of with the plain colours.
				if (_selectedValue != null)
				{	if (dt.Month == ((DateTime) _selectedValue).Month 
						&& dt.Year == ((DateTime) _selectedValue).Year) 
					{ 
						Brush bgB = _windowStyle.GetBackgroundBrush(tmp);
						if (bgB != null)
						{
							g.FillRectangle(bgB,tmp);
						}
		
						g.DrawString (dt.ToString("MMMM yyyy" , System.Windows.Forms.Application.CurrentCulture), this.Font , _windowStyle.GetForeBrush(SystemColors.Highlight), (RectangleF ) tmp, sf);
						continue;
					}
				}
			
				g.FillRectangle (b, tmp);

				g.DrawString (dt.ToString("MMMM yyyy" , System.Windows.Forms.Application.CurrentCulture), this.Font , f, tmp, sf);
			
			}
		
			f.Dispose();
			f=null;
			b.Dispose();		
			b=null;
			using (Pen penLine = new Pen(_lineColor)) 
			{
				Utilities.DrawBorder(g, penLine , base.ClientRectangle);
			}
			// Releases the fonts the style created while this paint was drawing.
			_windowStyle.DisposeResources();
		}

		protected override void OnPaint(PaintEventArgs paint)
		{
			Graphics g = paint.Graphics;
			this.ShowDrop (g);
		}

		/// <summary>
		/// Gets or sets the current selected value (Month)
		/// If the new value fails checking it will not be assigned
		/// </summary>
		internal object _SelectedValue
		{
			get 
			{
				return _selectedValue;
			}
			set 
			{	
				// Only null or a DateTime may be assigned; anything else throws.
				if (value != null && !(value is DateTime) ) { throw new System.ArgumentException() ; }
				
				// This compares references of boxed values, so assigning an equal date still
				// counts as a change and repaints.
				if (_selectedValue != value)
				{
					_selectedValue = value ;
					this.Invalidate () ;
					this.Update() ;
				}
			}
		}

		/// <summary>
		/// Gets the displayed month
		/// </summary>
		internal DateTime _Month
		{
			get 
			{
				return _displayMonth;
			}
		}

		/// <summary>
		/// Should be used to display and change the displayed month. 
		/// It will perform checks to make sure the month passed falls within 
		/// minDate and maxDate
		/// </summary>
		/// <param name="Month"></param>
		internal void _DisplayMonth (DateTime Month)
		{
			// Keeps the whole seven-row window inside the limits: the check is against the month
			// six rows below the first and against the first month itself.
			if (_displayMonth != Month
				&& Month.AddMonths(6) <= _maxDate
				&& Month >= _minDate) 
			{
				_displayMonth = Month;
				this.Invalidate () ;
				this.Update() ;
			}
		}

		/// <summary>
		/// Gets or sets the relation of the month to the mouse.
		/// </summary>
		internal Calendar.MonthRelationToMouse _RelationToMouse
		{
			get 
			{ return _relationToMouse;
			}	
			set 
			{ _relationToMouse = value;
			}
		}
	}
}
