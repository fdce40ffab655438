/*
 * Paints a Windows Forms calendar: a grid of month pages (rows by columns), each with a caption
 * header, a row of weekday names and six weeks of days, plus optional week numbers, scroll arrows
 * and Today/None footer buttons. It also turns mouse and keyboard input into a selected date.
 * Layout runs as a chain: ComputeCalendarRectangle measures the fonts into a template MonthLayout,
 * then ComputeShapes and ResolveShapes run. ResolveShapes gives each grid cell its year and month,
 * counting forward from natFirstMonth, then refreshes the visible date range and the bolded days.
 * OnPaint draws from those cells, and setters that change fonts, styles or borders rerun the chain
 * before invalidating. FirstMonth, MinDate, MaxDate and SelectedDate keep the window of visible
 * months inside the allowed range. Pressing a month header opens a month picker whose choice
 * returns through OnDayClick, and in drop-down mode UnDrop releases capture and tells the drop
 * owner whether the choice was cancelled.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Globalization;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// Represents a control for displays a hierarchy of dates
	/// </summary>
	[ToolboxItem(false)]
	public partial class Calendar : Control, ICalendarStyleOwner
    {
		#region Private members
        /// <summary>
        /// Container that owns timer1, so Dispose(true) releases the timer with it.
        /// </summary>
        System.ComponentModel.IContainer components;
		/// <summary>
		/// Drives auto-repeat scrolling while a scroll arrow is held: OnMouseDown makes the first
		/// move and enables it, each tick moves FirstMonth again by scrollSpeed, and OnMouseUp or
		/// OnDayClick disables it.
		/// </summary>
		internal Timer timer1;
        /// <summary>
        /// Month picker shown over a header when that header is pressed; MinDate and MaxDate
        /// setters copy their values into it.
        /// </summary>
        internal MonthSelector dropDownControl;
		// Matrix para guardar todas las header shapes
		MonthLayout[,] headersShape;
		// CalendarCombo que es el dueño del calendar
		internal CalendarCombo owner;
		// font del header
		internal Font headerFont;
		// Blend Color
		Color blendColor;
		// Valor default del Blend para las CalendarFormatStyle
		float defaultBlend;
		// Aparencia de los headers
		ButtonAppearance headerAppearance;
		/// <summary>
		/// Default here means "follow the owner": the VisualStyle getter then returns the owning
		/// CalendarCombo's style when there is an owner.
		/// </summary>
		VisualStyle visualStyle;
        // Almacena el shape debajo del raton
		MonthLayout mouseOverShape;
        // Almacena los botones que estan siendo presionados
		MonthLayout pressedButton;
		// Brocha para rellenar el fondo
		Brush transparentBrush;
		// Brocha estandar que usan las FormatStyle objects
		Brush customBrush;
		// Lápiz para dibujar las líneas
		Pen customPen;
		// estilo de control que maneja el mouse
		Office2003Painter dropDownVisualStyle;
        /// <summary>
        /// Created lazily by CommonBoldedCustomFont and used only to draw week numbers.
        /// </summary>
        Font commonBoldcustomFont;
		// Determina como la primera semana al comenzar el año es calculada
		CalendarWeekRule weekRule;
		/// <summary>
		/// When true, RenderDayShapeParent prints a week number at the left of each row and a
		/// vertical separator line.
		/// </summary>
		bool weekNumbers;
		/// <summary>
		/// Height of a month caption header: the measured height of "ww" in HeaderFont plus 6
		/// pixels.
		/// </summary>
		int headerHeight;
		/// <summary>
		/// Width of one day column as well as of the week-number column; ComputeCalendarRectangle
		/// widens it to fit the weekday captions.
		/// </summary>
		int weekNumbersWidth;
		/// <summary>
		/// Height of the weekday-name row: the measured height of "ww" in subShapesFont plus 3
		/// pixels.
		/// </summary>
		int weekDaysHeight;
        int shapesWidth;
        /// <summary>
        /// Two hit rectangles for the scroll arrows; OnMouseDown treats index 0 as "back" and index
        /// 1 as "forward".
        /// </summary>
        Rectangle[] scrollButtonShape;
        /// <summary>
        /// Combined with the theme check in OnPaint to decide showHeader on every paint; changed
        /// only through SetCSPropertyShowArrowButton.
        /// </summary>
        bool showArrowButton;
        /// <summary>
        /// Recomputed at the start of every paint; it selects between the themed header painter and
        /// the plain button-style header.
        /// </summary>
        bool showHeader;
		BorderStyle dropDownBorderStyle;
        /// <summary>
        /// Grid width in month cells; headersShape is indexed [row, column], so with rows it sets
        /// headersShape.Length.
        /// </summary>
        int columns;
        int rows;
		/// <summary>
		/// Template month layout rebuilt by ComputeCalendarRectangle; HitTestPart divides a point
		/// by its bounds size to find the grid cell.
		/// </summary>
		MonthLayout ownerShape;
		/// <summary>
		/// Seven weekday captions in display order, starting at the configured first day of the
		/// week, filled by SetDaysOfTheWeek.
		/// </summary>
		string[] daysOfTheWeek;
		CalendarDayOfWeek firstDayOfWeek;
		DayOfWeekAbbreviation dayOfWeekAbbreviation;
		// Area en la que se dibuja realmente el Calendar
		Rectangle calendarRectangle;
		/// <summary>
		/// Spacing between month cells; ComputeCalendarRectangle insets the calendar area by half
		/// of it on each side.
		/// </summary>
		Size gap;
		/// <summary>
		/// First day of the month shown in the top-left cell; ResolveShapes counts months forward
		/// from it in row-major order.
		/// </summary>
		DateTime natFirstMonth;
        /// <summary>
        /// Signed month step applied per scroll: negative for the left arrow, positive for the
        /// right, set from scrollChange at mouse down.
        /// </summary>
        int scrollSpeed;
        /// <summary>
        /// Months moved per arrow press; the ScrollChange setter turns zero into 1.
        /// </summary>
        int scrollChange;
        /// <summary>
        /// Grid index of the header last pressed, kept so OnDayClick can place the picked month
        /// back into that same cell.
        /// </summary>
        int currentMonthIndex;
		// Guarda la fuente de los elementos subordinados.
        Font subShapesFont;
        // Fechas resaltadas o señaladas
		DateTime[] boldedDates;
		/// <summary>
		/// Month-and-day values bolded in every displayed year; only the month and day of each
		/// entry are used.
		/// </summary>
		DateTime[] annuallyBoldedDates;
		// Día seleccionado
		DateTime _selDate;
        // FormatStyles
		CalendarFormatStyle selectedFormatStyle;
		CalendarFormatStyle trailingFormatStyle;
		CalendarFormatStyle monthFormatStyle;
		CalendarFormatStyle headerFormatStyle;
		CalendarFormatStyle dayHeadersFormatStyle;
		CalendarBackgroundStyle monthBackgroundStyle;
        /// <summary>
        /// First and last dates covered by the whole grid, trailing days included; date lookups
        /// reject anything outside it.
        /// </summary>
        DateRange availableBounds;
		Color todayRectangleFrameColor;
		bool showTodayRect;
		/// <summary>
		/// Upper limit for selection and scrolling; FirstMonth and the MaxDate setter keep the last
		/// visible month from passing it.
		/// </summary>
		DateTime maxDate;
		DateTime minDate;
        ControlStyle controlStyle;
		/// <summary>
		/// Receives OnDropListHide exactly once per UnDrop and is then cleared, so a second UnDrop
		/// does not notify it again.
		/// </summary>
		internal IDropDownOwner dropOwner;
		internal bool GoToTodayMonth;

		Rectangle ptmp;

		/// <summary>
		/// Footer buttons; a Rectangle.Empty bounds means the button is neither painted nor meant
		/// to be shown.
		/// </summary>
		FooterButton todayButtonShape;
		FooterButton nullButtonShape;
		/// <summary>
		/// Footer button under the pointer and footer button held down, each changed only through
		/// its Set… method so the old button's state is cleared first.
		/// </summary>
		FooterButton mouseOverFooterButton;
		FooterButton pressedFooterButton;
		// Indica si el control se muestra como un drop-down control
		internal bool droppedDownControl;
		string todayButtonCaption;
		string nullButtonCaption;
		// no date selected: set by the None button and for a null value
		bool nullSelected;
		/// <summary>
		/// When GoTodayFooter or GoNullFooter is set, the last week row of each month gets a
		/// separator line drawn beneath it.
		/// </summary>
		bool goTodayHeader;
		bool goTodayFooter;
		bool goNullFooter;


		#endregion
		#region Constructors

		internal Calendar() : this(null)
		{ }
		#endregion
        /// <summary>
        /// Builds the component container and the scroll timer, and sets the Window/WindowText
        /// colors that ShouldSerializeBackColor and ShouldSerializeForeColor treat as defaults.
        /// </summary>
        private void InitializeCalendarComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Calendar));

            // The 200 ms interval is the repeat rate; OnMouseDown raises it to the double-click
            // time for the first delay only.
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.timer1.Interval = 200;
            this.timer1.Tick += new EventHandler(timer1_Tick_1);

            this.BackColor = SystemColors.Window;
            this.ForeColor = SystemColors.WindowText;
            this.Text = "Calendar";
        }
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.Dispose(System.Boolean)"]/*' />
        protected override void Dispose(bool disposing)
        {
            // Managed components are disposed only on explicit disposal, not from a finalizer.
            if (disposing && components != null)
                components.Dispose();

            base.Dispose(disposing);
        }

        /// <summary>
        /// Lets format style objects that hold an ICalendarStyleOwner reach this calendar and
        /// request a repaint through the explicit Invalidate below.
        /// </summary>
        Calendar ICalendarStyleOwner.Calendar
        {
            get { return this; }
        }

        void ICalendarStyleOwner.Invalidate()
        {
            base.Invalidate();
        }

        /// <summary>
        /// Each tick scrolls by scrollSpeed months and then restores the 200 ms interval. For
        /// example, holding the right arrow with ScrollChange 1 moves one month on press, another
        /// after the system double-click time, and then one more every 200 ms.
        /// </summary>
        private void timer1_Tick_1(object sender, EventArgs e)
        {
            FirstMonth = this.natFirstMonth.AddMonths(scrollSpeed);
            timer1.Interval = 200;
        }

        /// <summary>
        /// The assert lets the popup be constructed with unmanaged-code permission even when
        /// callers higher on the stack lack it; the finally block reverts the assert whether
        /// construction succeeds or throws.
        /// </summary>
        private MonthSelector CreateDefaultDropDownControl()
        {
            SecurityPermission perm = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            perm.Assert();
            try
            {
                return CreateDropDownControlCore();
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        private MonthSelector CreateDropDownControlCore()
        {
            return new PopupMonthSelector();
        }

        [Description("The font of the text displayed in the header by the Calendar."), Localizable(true)]
        public Font HeaderFont
        {
            get
            {
                // With no font of its own the header follows the parent's font, or
                // Control.DefaultFont when there is no parent, so the getter always yields a font.
                if (this.headerFont == null)
                {
                    // Reading Parent runs under an asserted all-windows UI permission, reverted in
                    // the finally block on every path.
                    UIPermission perm = new UIPermission(UIPermissionWindow.AllWindows);
                    perm.Assert();
                    try
                    {
                        if (Parent != null)
                            return Parent.Font;

                        return Control.DefaultFont;
                    }
                    finally
                    {
                        CodeAccessPermission.RevertAssert();
                    }
                }
                else
                    return this.headerFont;
            }
            set
            {
                // Assigning null (as ResetHeaderFont does) returns to the inherited font. Any real
                // change reruns the layout chain: measure the calendar area, size the drop-down
                // for the current grid, rebuild and re-date the shapes, then repaint.
                if (this.headerFont != value)
                {
                    this.headerFont = value;
                    this.ComputeCalendarRectangle();
                    this.ComputeDroppedControlSize(this.columns, this.rows);
                    this.ComputeShapes(true);
                    this.ResolveShapes(true);
                    this.Invalidate();
                }
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnParentFontChanged(System.EventArgs)"]/*' />
        protected override void OnParentFontChanged(EventArgs e)
        {
            base.OnParentFontChanged(e);
            // Only an inherited header font follows the parent, so an explicit HeaderFont skips
            // the relayout.
            if (this.headerFont == null)
            {
                this.ComputeCalendarRectangle();
                this.ComputeDroppedControlSize(this.columns, this.rows);
                this.ComputeShapes(true);
                this.ResolveShapes(true);
                this.Invalidate();
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ShouldSerializeHeaderFont"]/*' />
        public bool ShouldSerializeHeaderFont()
        {
            return this.headerFont != null;
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetHeaderFont"]/*' />
        public void ResetHeaderFont()
        {
            this.HeaderFont = null;
        }
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnMouseLeave(System.EventArgs)"]/*' />
        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            // Clears both hover states so no header or footer button stays highlighted after the
            // pointer leaves.
            this.SetMouseOverShape(null);
            this.SetMouseOverFooterButton(null);
        }

        [Description("The color that blends with the BackColor and BackColorGradient properties of the CalendarFormatStyle and CalendarBackgroundStyle when its Blend property is not zero.")]
        public Color BlendColor
        {
            get { return this.blendColor; }
            set
            {
                // Only repaints; blending is applied when styles are resolved during painting.
                if (!this.blendColor.Equals(value))
                {
                    this.blendColor = value;
                    this.Invalidate();
                }
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetBlendColor"]/*' />
        public void ResetBlendColor()
        {
            this.BlendColor = SystemColors.Window;
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ShouldSerializeBlendColor"]/*' />
        public bool ShouldSerializeBlendColor()
        {
            return !this.blendColor.Equals(SystemColors.Window);
        }
		
		/// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.DefaultBlend"]/*' />
		[Description("Indicates the default percentage of the BlendColor to use."), DefaultValue(0.0f)]
        public float DefaultBlend
        {
            get { return this.defaultBlend; }
            set
            {
                if (this.defaultBlend != value)
                {
                    // The range is inclusive and checked only for a new value, so 0.0 and 1.0 are
                    // accepted while 1.5 throws and leaves the old value in place.
                    if (value < 0.0f || value > 1.0f)
                    {
                        throw new ArgumentOutOfRangeException("DefaultBlend", "DefaultBlend must be between 0.0 and 1.0, inclusive");
                    }
                    this.defaultBlend = value;
                    this.Invalidate();
                }
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnMouseUp(System.Windows.Forms.MouseEventArgs)"]/*' />
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            // Any button release stops auto-repeat scrolling and restores the normal repeat
            // interval.
            this.timer1.Enabled = false;
            this.timer1.Interval = 200;

            // A Today press counts only if the release happens inside the button; releasing
            // elsewhere re-captures the mouse so the open calendar keeps receiving mouse input.
            if (this.pressedFooterButton == this.todayButtonShape)
            {
                if (this.todayButtonShape.bounds.Contains(e.X, e.Y))
                    this.OnTodayButtonClick();
                else PaintHelper.SetCapture(this, true);

                // The pressed footer state is cleared on every path, so a later mouse move does
                // not keep toggling its pressed look.
                this.SetPressedFooterButton(null);
                return;
            }
            else if (this.pressedFooterButton == this.nullButtonShape)
            {
                if (this.nullButtonShape.bounds.Contains(e.X, e.Y))
                    this.OnNullButtonClick();

                this.SetPressedFooterButton(null);
                return;
            }

            this.timer1.Enabled = false;
            this.timer1.Interval = 200;

            // A release over a day (non-strict hit test) closes the drop-down as accepted, not
            // cancelled.
            if (ClientRectangle.Contains(e.X, e.Y))
            {
                CalendarDay hit = this.HitTestPart(e.X, e.Y, false);

				if(hit!=null)
					this.UnDrop(false);
            }
        }

        /// <summary>
        /// Returns the first day of the week containing date, with weeks starting at
        /// FirstDayOfWeek. For a Monday start (1): a Wednesday (3) steps back 2 days, and a Sunday
        /// (0) steps back 7-(1-0)=6 days to the Monday before.
        /// </summary>
        private DateTime GetLowerDate(DateTime date)
        {
			int startDayOfWeek = (int) this.GetStartDayOfWeek(this.FirstDayOfWeek);
			int currentDayOfWeek = (int) date.DayOfWeek;
			int daysToSubtract = 6;

			if(currentDayOfWeek > startDayOfWeek)
			{
				daysToSubtract = currentDayOfWeek - startDayOfWeek;
			}
			else if(currentDayOfWeek == startDayOfWeek)
			{
				daysToSubtract = 0;
			}
			else // (currentDayOfWeek < startDayOfWeek)
            {
                daysToSubtract = 7 - (startDayOfWeek - currentDayOfWeek);
            }

            return date.AddDays (-daysToSubtract);
        }

        /// <summary>
        /// Returns the last day of the week containing date. For a Monday start: a Wednesday moves
        /// forward 6-(3-1)=4 days to Sunday, a Sunday moves (1-0)-1=0 days, and a Monday moves 6
        /// days.
        /// </summary>
        private DateTime GetUpperDate(DateTime date)
        {
			int startDayOfWeek = (int) this.GetStartDayOfWeek(this.FirstDayOfWeek);
			int currentDayOfWeek = (int) date.DayOfWeek;
			int daysToAdd = 6;
            
			if(currentDayOfWeek > startDayOfWeek)
			{
				daysToAdd = 6 - (currentDayOfWeek - startDayOfWeek);
            }
			else if(currentDayOfWeek == startDayOfWeek)
            {
                daysToAdd = 6;
			}
			else // (currentDayOfWeek < startDayOfWeek)
            {
                daysToAdd = (startDayOfWeek - currentDayOfWeek)-1;
			}

            return date.AddDays (daysToAdd);
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnMouseMove(System.Windows.Forms.MouseEventArgs)"]/*' />
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // While a footer button is held, moving only toggles its pressed look, on when over it
            // and off when not, like a push button, and hover tracking is suspended.
            if (this.pressedFooterButton != null)
            {
                if (this.HitTestGlobalButton(e.X, e.Y) != this.pressedFooterButton)
                {
                    this.pressedFooterButton.SetPressedState(false);
                }
                else
                {
                    this.pressedFooterButton.SetPressedState(true);
                }
                return;
            }
            // Footer hover follows the pointer only when no mouse button is down.
            if (e.Button == MouseButtons.None)
                this.SetMouseOverFooterButton(this.HitTestGlobalButton(e.X, e.Y));

            MonthLayout mouseOverShape;

            // Any exception from hit testing ends the handler without touching the hover state.
            try
            {
                this.HitTest(e.X, e.Y);

                // Hover uses the full header bounds (no inset), unlike the mouse-down test, which
                // shrinks them.
                mouseOverShape = this.HitTest(e.X, e.Y, false);
            }
            catch
            {
                return;
            }

			// The hovered header is replaced only when it actually changes, so SetMouseOverShape
			// does not invalidate on every move; no hit clears the hover.
			if(mouseOverShape!=null)
			{				
				if(mouseOverShape!=this.mouseOverShape)
				{
					this.SetMouseOverShape(mouseOverShape);
				}
			}
			else
				this.SetMouseOverShape(null);
		}


		/// <summary>
		/// Overriden OnMouseDown
		/// </summary>
		/// <param name="e">e</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            try
            {
                base.OnMouseDown(e);

                // In drop-down mode a click outside the client area releases capture and closes
                // the calendar as cancelled.
                if (this.droppedDownControl)
                {
                    if (!ClientRectangle.Contains(e.X, e.Y) )
                    {
						PaintHelper.SetCapture(this, false);
                        this.UnDrop(true);
                        return;
                    }
                }

                int i;
                // Pressing an arrow scrolls one step at once, then arms the timer with the
                // double-click time as the first delay before repeating.
                for (i = 0; i < 2; i++)
                {
                    if (this.scrollButtonShape[i].Contains(e.X, e.Y))
                    {
                        if (i == 0)
                            this.scrollSpeed = -this.scrollChange;
                        else
                            this.scrollSpeed = this.scrollChange;

                        FirstMonth = this.natFirstMonth.AddMonths(this.scrollSpeed);
                        this.timer1.Interval = SystemInformation.DoubleClickTime;
                        this.timer1.Enabled = true;
                        return;
                    }
                }
                Rectangle shapeBounds;
				// Header hits are tested with bounds shrunk by 12 pixels horizontally and 1
				// vertically; a hit opens the month picker.
				MonthLayout clickedShape = this.HitTest(e.X,e.Y,true);
                
				if(clickedShape!=null)
				{
                    this.SetPressedButton(clickedShape);
                    // Update paints the pressed header at once, before the picker is shown.
                    base.Update();
				
					// Remembered so that OnDayClick, which receives the picker's choice, can keep
					// the picked month in this cell.
					currentMonthIndex = clickedShape.Index;
					
					shapeBounds= clickedShape.Bounds;
					// The picker takes the header rectangle minus half the gap width and the same
					// 12 by 1 inset, with its location converted to screen coordinates because the
					// popup is positioned on the screen.
					shapeBounds.Width-=gap.Width/2;
					shapeBounds.Inflate(-12,-1);

                    Point loc = shapeBounds.Location;
                    
					loc = PointToScreen(loc);
					this.dropDownControl.BackColor = this.BackColor;
					this.dropDownControl.ForeColor = this.ForeColor;
					this.dropDownControl.Font = this.Font;
					// The picker starts on the first day of the clicked month.
					this.dropDownControl.Start(new DateTime(clickedShape.Year,clickedShape.Month,1));

					this.dropDownControl.DayStyle = selectedFormatStyle;

					// Picker host color: under Office2003 with a themed header it comes from a
					// temporary painter that is disposed and cleared immediately, otherwise from
					// ControlDark or from the selected-day style.
					if (VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003)
					{
						if (this.ShowHeader)
						{
                            dropDownVisualStyle = new Office2003Painter(this.HeaderFormatStyle.ForeColor);
							this.dropDownControl.hostColor = dropDownVisualStyle.HeadBackColor;
							dropDownVisualStyle.Dispose();
							dropDownVisualStyle = null;
						}
						else
						{
							this.dropDownControl.hostColor = SystemColors.ControlDark;
						}
					}
					else
					{
						this.dropDownControl.hostColor = this.selectedFormatStyle.BackColor;
					}

					this.dropDownControl.Drop(loc,shapeBounds.Size,(DateTime)this.dropDownControl.Value);
				}
				else
				{
					// A click outside every header selects the day under it (strict hit test), but
					// only if that day is enabled.
					CalendarDay clickedShapePart = this.HitTestPart(e.X,e.Y,true);
				
					if((clickedShapePart!=null)&&(clickedShapePart.IsEnabled))
					{
						this.SelectedDate = clickedShapePart.Date;
					}

                    // Arms the footer button under the pointer, or clears it; the click itself is
                    // decided on mouse up.
                    this.SetPressedFooterButton(this.HitTestGlobalButton(e.X,e.Y));						
				}
			}
			catch
			{

			}
        }


		/// <summary>
		/// Today is tested before None, so if both rectangles contain the point the Today button
		/// wins.
		/// </summary>
		private FooterButton HitTestGlobalButton (int x, int y)
		{
			if (todayButtonShape.Contains (x, y))
				return todayButtonShape;
			else if (nullButtonShape.Contains (x, y))
				return nullButtonShape;
        
			return null;
		}

		/// <summary>
		/// Maps a point to a grid cell by integer division with the template size, then asks that
		/// month for the day. For example, with a 180×150 template, point (400,160) gives row 1,
		/// column 2; cells past the grid and any exception, such as a zero-sized template, give
		/// null.
		/// </summary>
		internal CalendarDay HitTestPart(int x, int y, bool strict)
		{
			int shapeRow;
			int shapeColumn;

			try
			{
				shapeRow = y / ownerShape.Bounds.Height;
				shapeColumn = x / ownerShape.Bounds.Width;

				if(shapeRow>rows-1||shapeColumn>columns-1)
					return null;

				MonthLayout shape = this.headersShape [shapeRow, shapeColumn];
				return shape.HitTest (x, y, strict);
			}
			catch(Exception)
			{
				return null;
			}
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.HeaderAppearance"]/*' />
		[Description("Determines the appearance of the headers in the Calendar"),
        DefaultValue(ButtonAppearance.Light3D)]
        public ButtonAppearance HeaderAppearance
        {
            get { return this.headerAppearance; }
            set
            {
                if (this.headerAppearance != value)
                {
                    this.headerAppearance = value;
                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Draws the outer frame last, over the content. With a themed header and a border it draws
        /// a flat one-pixel frame (a second inner light line outside Office2003); otherwise a
        /// ControlStyle border of the resolved style.
        /// </summary>
        internal void PaintHeader (Graphics g)
        {
            Rectangle buttonContainerRect = ClientRectangle;

            if (this.showHeader && dropDownBorderStyle != BorderStyle.None)
            {
				if (this.dropDownVisualStyle == null)
				{
                    this.dropDownVisualStyle = new Office2003Painter(this.HeaderFormatStyle.ForeColor);
				}

				if (VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003)
				{
					Pen pen = new Pen(this.dropDownVisualStyle.HeadBackColor);
					buttonContainerRect = PaintHelper.DrawFlatBorder(g, pen, buttonContainerRect);
					pen.Dispose ();
					pen = null;
				}
				else
				{
					buttonContainerRect = PaintHelper.DrawFlatBorder(g, this.dropDownVisualStyle.Border, buttonContainerRect);	
					PaintHelper.DrawFlatBorder(g,SystemPens.ControlLightLight,buttonContainerRect);
				}
			}
			else
			{
			    ControlStyle CS = new ControlStyle (null);
			    CS.ControlColor = this.BackColor;
			    PaintHelper.DrawBorder(g, CS, ClientRectangle, this.ResolveDropDownBorderStyle ());
			    CS.DisposeResources ();
			    CS = null;
			}
        }

        [Description("Specifies the the appearance for the control."), DefaultValue(Janus.Windows.CalendarCombo.VisualStyle.Default)]
        public VisualStyle VisualStyle
		{
			get
			{
				// A Default style defers to the owning CalendarCombo; without an owner Default is
				// returned as is.
				if ( (this.visualStyle==Janus.Windows.CalendarCombo.VisualStyle.Default) && (this.owner!=null) )
					return this.owner.VisualStyle;

				return this.visualStyle;
			}
			set
			{
				// Undefined enum values are rejected before anything changes.
				if(!System.Enum.IsDefined(typeof(VisualStyle), value))
				{
					throw new InvalidEnumArgumentException();
				}

				if(this.visualStyle != value)
				{
					// Styles are reapplied before relayout because the layout that follows depends
					// on them.
					this.visualStyle = value;
					PopulateVisualStylesProperties();
					VisualStylePropagated();				
				}
			}
		}

		/// <summary>
		/// Relayout after a style, border or header change: ComputeSize first, then the drop-down
		/// size for the current grid, then the calendar rectangle, shapes and dates, then a
		/// repaint.
		/// </summary>
		internal void VisualStylePropagated()
		{
			Size csize = this.gap;		
            this.ComputeSize();	
			this.ClientRectangle.Inflate(new Size(this.gap.Width-csize.Width,this.gap.Height-csize.Height));
			

			this.ComputeDroppedControlSize(this.columns,this.rows);			
			this.ComputeCalendarRectangle();	

			this.ComputeShapes(true);
			this.ResolveShapes(true);
			Invalidate();
        }

		/// <summary>
		/// Only the header, selected and trailing styles take on the visual style; the days,
		/// day-header and background styles keep their own settings.
		/// </summary>
		internal void PopulateVisualStylesProperties()
		{
			HeaderFormatStyle.ApplyVisualStyle(VisualStyle);
			SelectedFormatStyle.ApplyVisualStyle(VisualStyle);
			TrailingFormatStyle.ApplyVisualStyle(VisualStyle);
		}

        void SetMouseOverShape(MonthLayout newShape)
        {
            // Hover is tracked only with a themed header or PopUp appearance. Both the old and new
            // cells are invalidated so the highlight moves cleanly.
            if (this.showHeader || headerAppearance == ButtonAppearance.PopUp)
            {
                if (this.mouseOverShape != null)
                {
                    this.mouseOverShape.SetMouseOverState(false);
                    Invalidate(this.mouseOverShape.Bounds);
                }

                this.mouseOverShape = newShape;
                if (this.mouseOverShape != null)
                {
                    this.mouseOverShape.SetMouseOverState(true);
                    Invalidate(this.mouseOverShape.Bounds);
                }
            }
        }

        void SetPressedButton(MonthLayout newShape)
        {
            // The pressed look is tracked only with a themed header; otherwise the call does
            // nothing, not even clearing pressedButton.
            if (this.showHeader)
            {
                if (this.pressedButton != null)
                {
                    this.pressedButton.SetPressedState(false);
                    Invalidate(this.pressedButton.Bounds);
                }
                this.pressedButton = newShape;
                if (this.pressedButton != null)
                {
                    this.pressedButton.SetPressedState(true);
                    Invalidate(this.pressedButton.Bounds);
                }
            }
        }

        /// <summary>
        /// Draws text centered in r with HeaderFont and the global control text brush, right to
        /// left when the control is; an empty string draws nothing.
        /// </summary>
        void DrawBorder(Graphics g, string text, Rectangle r)
        {
            if (text.Length > 0)
            {
                StringFormat format = new StringFormat();
                format.Alignment = StringAlignment.Center;
                format.LineAlignment = StringAlignment.Center;
                format.FormatFlags = StringFormatFlags.NoClip;

				if(RightToLeft==RightToLeft.Yes)
                    format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

                g.DrawString(text, this.HeaderFont, this.GetGlobalControlStyle().ControlTextBrush, r, format);
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnPaint(System.Windows.Forms.PaintEventArgs)"]/*' />
		protected override void OnPaint(PaintEventArgs e)
		{
			try
			{
				Graphics graphics = e.Graphics;

				// showHeader is recomputed on every paint; when the value flips, the ShowHeader
				// setter reruns VisualStylePropagated, whose Invalidate leads to another paint
				// with the new layout.
				if(this.showArrowButton && Office2003Painter.IsSoftBlueTheme(VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003))
				{
					this.ShowHeader = true;
				}
				else
				{
					this.ShowHeader = false;
				}

				this.ComputeShapes(false);
				
				// Stored in a field so FreeMappingResources can dispose it at the end of the
				// paint.
				this.transparentBrush = new SolidBrush(BackColor);				
				graphics.FillRectangle (this.transparentBrush,ClientRectangle);

				// Effective copies of the background and header styles are used for this paint
				// only and released at the end.
				CalendarBackgroundStyle bSAux = CalendarBackgroundStyle.CreateEffective(monthBackgroundStyle);
				CalendarFormatStyle hSAux = CalendarFormatStyle.CreateWithResolvedBlend(headerFormatStyle);
				graphics.FillRectangle (bSAux.GetBrush (ClientRectangle, 255), e.ClipRectangle);

				// With an empty grid only the background is painted.
				if (columns == 0 || rows == 0) // Nothing to draw!
				{
					return;
				}

				Rectangle fill;
				MonthLayout shape;
				Rectangle columnsRect;
				
				// For each row, fill spans from the left of the first cell to the right of the
				// last cell.
				for(int i=0;i<rows;i++)
				{
					shape = headersShape [i, 0];
					int shapeLeft = shape.Bounds.Left;
					
					shape = headersShape [i, columns - 1];
					fill=new Rectangle(shapeLeft,shape.Bounds.Top,shape.Bounds.Right - shapeLeft,shape.Bounds.Height);

					// Without a themed header, one button-style header is drawn across the whole
					// row, and the arrows are drawn on the first row; otherwise the themed painter
					// is created if needed.
					if(!showHeader)	
					{
						RenderHeaderButton (graphics, fill, shape, hSAux);

						if(i==0)
						{
							RenderScrollButton (graphics, -1, scrollButtonShape [0], hSAux);
							RenderScrollButton (graphics,  1, scrollButtonShape [1], hSAux);
						}
                    }
                    else if (dropDownVisualStyle == null)
                    {
                        dropDownVisualStyle = new Office2003Painter(this.HeaderFormatStyle.ForeColor);
                    }

					for(int j=0;j<columns;j++)
					{
						shape = headersShape [i, j];

                        fill =				// Full shape rectangle
							new Rectangle(
							shape.GetLabelBounds().Left,
							shape.Bounds.Bottom,
							shape.Bounds.Width,
							shape.Bounds.Height);

                        graphics.FillRectangle (this.RenderDayShapeBackgroundBrush (shape, fill, bSAux), fill);
						
						// Under Office2003 with more than one column, each cell is narrowed by a
						// pixel and all but the first shifted right by one. Two 180-wide cells at
						// x=0 and x=180 fill 0–178 and 181–359, leaving a 2-pixel separator.
						if(this.VisualStyle == VisualStyle.Office2003)
						{
							if(showHeader)
							{
								System.Drawing.Brush anotherBrush = new SolidBrush (dropDownVisualStyle.BottomLineColor);
								columnsRect = shape.Bounds;

								if(columns>1)
								{
									columnsRect.Width-=1;

									if(j>0)
										columnsRect.X+=1;
								}

								graphics.FillRectangle (anotherBrush, columnsRect);
								anotherBrush.Dispose();
								anotherBrush = null;
							}
							else
							{
								// The gradient brush is sized for a rectangle one pixel taller
								// than the area filled, and the header style's resources are
								// released after each cell.
								Rectangle columnsRect2;
								columnsRect2 = shape.Bounds;
								columnsRect2.Height +=1;
								System.Drawing.Brush columnsBrush = HeaderFormatStyle.GetBackgroundBrush(columnsRect2);
								columnsRect2.Height -= 1;

								if(columns>1)
								{
									columnsRect2.Width-=1;
									if(j>0)
										columnsRect2.X+=1;
								}

								graphics.FillRectangle (columnsBrush, columnsRect2);
								HeaderFormatStyle.DisposeResources();
							}
						}
						else
						{
							if(showHeader)
							{
                                dropDownVisualStyle.DrawBackgroundShape (graphics, shape.Bounds, null, shape.Bounds, shape.Bounds, shape.GetLabelBounds (), null, false, null);
							}
							else
							{
								RenderHeaderButton (graphics, shape.Bounds, shape, hSAux);
							}
						}

						// Arrows are drawn again after each first-row cell background, so they
						// stay on top of it.
						if( i == 0 )
						{
							RenderScrollButton (graphics, -1, scrollButtonShape [0], hSAux);
							RenderScrollButton (graphics,  1, scrollButtonShape [1], hSAux);
						}

						// Header
						RenderHeaderButtonText (graphics, shape, shape.Bounds, hSAux);

						// Rest
						RenderDayShapeParent (graphics, shape);
					}
				}

				// The inner branch tests the visualStyle field, not the VisualStyle property, so
				// an Office2003 style inherited from the owner takes the XP-button path.
				if(this.todayButtonShape.bounds!=Rectangle.Empty)
					if(this.showArrowButton && Office2003Painter.IsSoftBlueTheme(VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003))
					{
						if(this.visualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003)
						{
							dropDownVisualStyle.DrawBackgroundShape(graphics,this.todayButtonShape.bounds,this.todayButtonShape.bounds,this.todayButtonShape.BackColor,this.todayButtonShape.BackColor2,Enabled,false,true,false);
							this.DrawBorder(graphics, this.TodayButtonCaption, this.todayButtonShape.bounds);

						}
						else
						{
							XPButtonPainter.DrawShape(graphics, this.todayButtonShape.bounds, this.HeaderFont, this.todayButtonCaption,this.todayButtonShape.BackColor,this.todayButtonShape.BackColor2);
						}
					}
					else
						this.todayButtonShape.RenderText(graphics,
															this.todayButtonCaption, this.HeaderFont,
															this.GetGlobalControlStyle(),
															RightToLeft == RightToLeft.Yes);

				if(this.nullButtonShape.bounds!=Rectangle.Empty)
					if(this.showArrowButton && Office2003Painter.IsSoftBlueTheme(VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003))
					{
						if(this.visualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003)
						{
							dropDownVisualStyle.DrawBackgroundShape(graphics,this.nullButtonShape.bounds,this.nullButtonShape.bounds,this.nullButtonShape.BackColor,this.nullButtonShape.BackColor2,Enabled,false,true,false);
							this.DrawBorder(graphics, this.NullButtonCaption, this.nullButtonShape.bounds);
						}
						else
						{
							XPButtonPainter.DrawShape(graphics, this.nullButtonShape.bounds, this.HeaderFont, this.NullButtonCaption,this.nullButtonShape.BackColor,this.nullButtonShape.BackColor2);
						}
					}
					else
						nullButtonShape.RenderText(graphics,
															this.nullButtonCaption, this.HeaderFont,
															this.GetGlobalControlStyle(),
															RightToLeft == RightToLeft.Yes);
			
				// The frame is drawn after everything else so it overlays the content edges.
				PaintHeader (e.Graphics);

				FreeMappingResources ();
				bSAux.DisposeBrush();
				hSAux.DisposeResources();
			}
			catch(Exception exception)
			{
				// Paint errors are reported in a message box instead of propagating out of the
				// paint handler.
				MessageBox.Show("Error in Paint: " + exception.Message + "\n" + exception.ToString());
			}
		}
		
		private Brush RenderDayShapeBackgroundBrush(MonthLayout shape, Rectangle rectangle, CalendarBackgroundStyle bSAux)
		{
			// The brush is built for an area one pixel wider on each side than the one filled.
			rectangle.Inflate (1, 0);
			return bSAux.GetBrush (rectangle, 255);
		}

		private void FreeMappingResources()
		{
			if(this.dropDownVisualStyle!=null)
			{
                this.dropDownVisualStyle.Dispose();
				this.dropDownVisualStyle=null;
            }

			if(this.transparentBrush!=null)
			{
				this.transparentBrush.Dispose();
				this.transparentBrush=null;
			}
		}

        /// <summary>
        /// Returns the first cell, in row-major order, whose bounds contain the point;
        /// includeLabelSpace shrinks those bounds by 12 by 1 pixels before testing.
        /// </summary>
        MonthLayout HitTest(int x, int y, bool includeLabelSpace)
        {
            for (int row = 0; row < rows; row++)
            {
                for (int column = 0; column < columns; column++)
                {
                    MonthLayout shape = this.headersShape[row, column];
                    Rectangle bounds;
                    bounds = shape.Bounds;

					if (includeLabelSpace)
						bounds.Inflate (-12, -1);

                    if (bounds.Contains(x, y))
						return shape;
				}
			}
			return null;
        }

        /// <summary>
        /// Tests against each cell's label bounds instead of its full bounds; any exception yields
        /// null.
        /// </summary>
        MonthLayout HitTest(int x, int y)
        {
            try
            {
                for(int i=0;i<rows;i++)
                {
                    for(int j=0;j<columns;j++)
				    {
						MonthLayout shape=this.headersShape [i, j];
                        Rectangle shapeBounds;
                        shapeBounds = shape.GetLabelBounds();
                        if(shapeBounds.Contains(x,y))
                        {
                            return shape;
                        }
                    }
                }
                return null;
            }
            catch
            {
                return null;
            }
        }

        Font CommonBoldedCustomFont
        {
            get
            {
                // Built once, two points smaller than Font at first use; a later Font change does
                // not replace it.
                if (this.commonBoldcustomFont == null)
                    this.commonBoldcustomFont = new Font (this.Font.FontFamily, this.Font.SizeInPoints - 2);
                return this.commonBoldcustomFont;
            }
        }
			
		[Description("Specifies which rule is used to determine the first calendar week of the year."), Localizable(true)]
        [DefaultValue(CalendarWeekRule.FirstDay)]
		public CalendarWeekRule WeekRule
		{
			// Used with the calendar of the current culture when week numbers are computed during
			// painting.
			get { return this.weekRule; }
			set
			{
				if(this.weekRule != value)
				{
					this.weekRule = value;
					this.Invalidate();
				}
			}
		}

        /// <summary>
        /// Style precedence for a day's background: the selected style wins, then the trailing
        /// style for days of neighbouring months, then the month style. The font and fore-brush
        /// helpers below use the same order.
        /// </summary>
        Brush RenderDayShape(CalendarDay day, CalendarFormatStyle globalMonthFS, CalendarFormatStyle selectedMonthFS,
			CalendarFormatStyle trailingMonthFS, bool selected)
		{
			if (selected)
			{
				return selectedMonthFS.BackgroundBrush (day.IsTrailing);
			}
			else if(day.IsTrailing)
			{
				return trailingMonthFS.BackgroundBrush(day.IsTrailing);
			}

			return globalMonthFS.BackgroundBrush (day.IsTrailing);
		}

		private Font RenderDayShapeFont(CalendarDay day, CalendarFormatStyle globalMonthFS,
			CalendarFormatStyle selectedMonthFS, CalendarFormatStyle trailingMonthFS, bool selected)
		{
			Font rFont=null;

			if (selected)
			{
                rFont = selectedMonthFS.GetFont(this.Font);
            }
			else if(day.IsTrailing)
			{
				rFont = trailingMonthFS.GetFont(this.Font);
			}
			else
			{
                rFont = globalMonthFS.GetFont(this.Font);
			}

			return rFont;
		}

        private Brush RenderDayForeBrush (CalendarDay day, CalendarFormatStyle globalMonthFS,
			CalendarFormatStyle selectedMonthFS, CalendarFormatStyle trailingMonthFS, bool selected)
        {
            // Disabled days always get a new GrayText brush, whatever their style.
            if (!(day.IsEnabled))
            {
                return new SolidBrush(SystemColors.GrayText);
            }
            Brush rBrush;

			if (selected)
			{
				rBrush = selectedMonthFS.GetForeBrush (ForeColor);
			}
			else if(day.IsTrailing)
			{
				rBrush = trailingMonthFS.GetForeBrush (ForeColor);
			}
			else
			{
				rBrush = globalMonthFS.GetForeBrush (ForeColor);
			}

            return rBrush;
        }

		/// <summary>
		/// Paints one month: the weekday-name row, then six rows of seven days, then the optional
		/// week numbers and their separator line.
		/// </summary>
		private void RenderDayShapeParent(Graphics graphics, MonthLayout ownerShape)
		{
			Rectangle rectangle;
            int row;
            int column;

			CalendarDay day;
			// First day of the week passed to GetWeekOfYear for the week numbers.
			System.DayOfWeek iterator = GetStartDayOfWeek (this.FirstDayOfWeek);
			StringFormat format = new StringFormat();

			format.Alignment = StringAlignment.Far;
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;

			// Convert from local CalendarFormatStyle to global CalendarFormatStyle
            CalendarFormatStyle globalMonthFS = CalendarFormatStyle.CreateWithResolvedBlend(monthFormatStyle);
            CalendarFormatStyle selectedMonthFS = globalMonthFS.Merge(selectedFormatStyle);
            CalendarFormatStyle trailingMonthFS = globalMonthFS.Merge(trailingFormatStyle);
            CalendarFormatStyle headerFS = globalMonthFS.Merge(dayHeadersFormatStyle);

            this.customPen = new System.Drawing.Pen(System.Windows.Forms.ControlPaint.Dark(this.headerFormatStyle.BackColor, 0f));
			System.Globalization.DateTimeFormatInfo di = System.Windows.Forms.Application.CurrentCulture.DateTimeFormat;
            this.customBrush = headerFS.GetForeBrush(this.ForeColor);
            System.Drawing.Font customFont = headerFS.GetFont(this.Font);
            int headersBottom = 0;
            int headersTop = 0;

            // First, Lets draw the header items
			for (int i = 0; i < 7; i++)
			{
				// Each weekday cell is one pixel shorter so the separator line drawn along its
				// bottom stays visible under the filled background.
				day = ownerShape.GetDayHeader(i);

                rectangle = day.Bounds;
				rectangle.Height = rectangle.Height - 1;

				graphics.DrawLine(this.customPen, rectangle.Left, rectangle.Bottom, rectangle.Right, rectangle.Bottom);
                graphics.FillRectangle(headerFS.GetBackgroundBrush(rectangle), rectangle);

                RectangleF rrect = rectangle;
				graphics.DrawString(this.daysOfTheWeek[i], customFont, this.customBrush, rrect, format);
			}

            bool todayDay = false;

        	for (row = 0; row < 6; row++)
			{
				// Fill the shapes
				for (column = 0; column < 7; column++)
				{
					day = ownerShape.GetDay (row, column);
					
					// Only a shown day equal to the selected date gets the selected style, and not
					// while the clear button has set nullSelected.
					if(day.Date==this._selDate && !this.nullSelected && day.GetDayShow())
                        todayDay = true;
                    else
                        todayDay = false;

                    Brush dayBrush;
                    Brush foreBrush;
                    // Under Office2003 with a painter present, the selected day is filled with the
                    // painter's today fill color and keeps the non-selected text color.
                    if (todayDay && VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003 && this.dropDownVisualStyle != null)
                    {
                        dayBrush = new SolidBrush(this.dropDownVisualStyle.TodayFillColor);
                        foreBrush = this.RenderDayForeBrush(day, globalMonthFS, selectedMonthFS, trailingMonthFS, false);
                    }
                    else
                    {
                        dayBrush = this.RenderDayShape(day, globalMonthFS, selectedMonthFS, trailingMonthFS, todayDay);
                        foreBrush = RenderDayForeBrush(day, globalMonthFS, selectedMonthFS, trailingMonthFS, todayDay);
                    }

                    rectangle = day.Bounds;
					graphics.FillRectangle (dayBrush, rectangle);

					RectangleF rrect = rectangle;
					// Hidden cells get only their background, with no number, frame or bolding.
					if(day.GetDayShow())
					{
						Font tf;

						// The bold variant is a temporary font disposed right after drawing; style
						// fonts are not disposed here.
						if(day.IsBolded())
						{
							Font baseFont = RenderDayShapeFont(day,
								globalMonthFS, selectedMonthFS, trailingMonthFS, todayDay);

							tf = new Font (baseFont, baseFont.Style | FontStyle.Bold);
						}
						else
						{
							tf = RenderDayShapeFont(day,
								globalMonthFS, selectedMonthFS, trailingMonthFS, todayDay);
						}

						graphics.DrawString(day.Text, tf, foreBrush, rrect, format);

						if(day.IsBolded())
						{
							// Disposing tmp custom font
							tf.Dispose();
							tf=null;
						}

						// Today's frame is drawn one pixel inside the cell so its right and bottom
						// edges stay within the cell; Office2003 with a painter uses a fixed
						// color, any other case TodayRectColor.
						if(this.showTodayRect && day.Date==DateTime.Today)
						{
                            Pen aPen=null;

                            if (VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003 && dropDownVisualStyle != null)
                            {
                                aPen = new Pen(Color.FromArgb(187,85,3));
                            }
                            else
                            {
							    aPen = new Pen(this.todayRectangleFrameColor);
							}

							// Drawing each line of the rect
							graphics.DrawRectangle(aPen,
							    rectangle.Left,rectangle.Top,
							    rectangle.Width-1,
							    rectangle.Height-1);
							aPen.Dispose();
							aPen=null;
						}
					}

					// With a footer button enabled, a separator line runs under the sixth week
					// row.
					if(row==5)
					{
					    if(this.goTodayFooter || this.goNullFooter)
					    {
                            graphics.DrawLine(this.customPen, rectangle.Left,rectangle.Bottom, rectangle.Right,rectangle.Bottom);
					    }
                    }
				}
                
                // The week number uses the date six days before column 6, the row's first day,
                // even when column 6 is hidden. For example, if column 6 holds a Sunday, the
                // number comes from the Monday before; a hidden last cell only moves drawing to
                // column 0.
                if(this.weekNumbers)
				{
					format.Alignment = StringAlignment.Near;
					day = ownerShape.GetDay (row, 6);

					DateTime lastDay = day.Date;
                        
					if(!day.GetDayShow())
						day = ownerShape.GetDay (row, 0);

					if(day.GetDayShow())
					{
						int weekNumber = di.Calendar.GetWeekOfYear(lastDay.AddDays(-6),this.WeekRule,iterator);
                        rectangle = day.Bounds;

                        RectangleF rectangle2 = rectangle;
						rectangle2.X = ownerShape.GetLabelBounds().X;
						graphics.DrawString(weekNumber.ToString(),
												this.CommonBoldedCustomFont,
												this.customBrush, rectangle2, format);

						// headersBottom follows the last row processed: 3 pixels above a shown
						// row's bottom, or the top of a row with nothing shown, and ends the
						// vertical separator there.
						headersBottom = day.Bounds.Bottom - 3;
					}
					else
					{
						headersBottom = day.Bounds.Top;
					}
				
					format.Alignment = StringAlignment.Far;
				}
			}
            

			if(this.weekNumbers)
			{
				// The separator runs down the right edge of the label area from under the weekday
				// row to headersBottom.
				headersTop = ownerShape.GetDayHeader (0).Bounds.Bottom;
				graphics.DrawLine(this.customPen, ownerShape.GetLabelBounds().Right, headersTop, ownerShape.GetLabelBounds().Right, headersBottom);
			}

			// Disposing custom fonts
			selectedMonthFS.DisposeResources();
			globalMonthFS.DisposeResources();
            trailingMonthFS.DisposeResources();

            this.customPen.Dispose();
            this.customPen = null;
            format.Dispose();
            format = null;
        }

        [Description("Indicates whether the Calendar control displays week numbers (1-52) to the left of each row of days."), Localizable(true)]
        [DefaultValue(false)]
        public bool WeekNumbers
        {
            get { return this.weekNumbers; }
            set
            {
                if (this.weekNumbers != value)
                {
                    this.weekNumbers = value;
                    Invalidate();
                }
            }
        }

        private void RenderScrollButton(
                                        Graphics graphics,                
                                        int direction,                      // if -1 Left arrow; if 1 Right
                                        Rectangle rectangle,
                                        CalendarFormatStyle globalHFormatStyle
                                        )
        {
            // An Empty header fore color falls back to the control's ForeColor.
            Color arrowColor = globalHFormatStyle.ForeColor;

            if (arrowColor == System.Drawing.Color.Empty)
            {
                arrowColor = this.ForeColor;
            }

			// A themed header outside Office2003 draws the arrow from an embedded bitmap with
			// magenta made transparent; this relies on OnPaint having created dropDownVisualStyle.
			if(this.showHeader && this.VisualStyle != Janus.Windows.CalendarCombo.VisualStyle.Office2003)
			{
				Bitmap bitmap = null;
				if (direction == -1)
				{

					bitmap = new Bitmap(typeof(CalendarCombo),"Janus.Windows.CalendarCombo.MoveLeftOn.bmp");
				}
				else
				{
					bitmap = new Bitmap(typeof(CalendarCombo),"Janus.Windows.CalendarCombo.MoveRightOn.bmp");
				}
	            
				if(bitmap!=null)
				{
					bitmap.MakeTransparent(Color.Magenta);
					dropDownVisualStyle.DrawAdjustImage(graphics, bitmap, rectangle, arrowColor, direction, this.gap.Width / 2);
				}
			}
			else
			{
				Point start;
				Point end;
				int increment;
				
				Pen p = new Pen (arrowColor);
                
				// Otherwise the arrow is drawn as lines starting 6 pixels in from the outer edge
				// at mid-height. For direction -1, after a 2-pixel stub each loop step moves one
				// pixel right and grows the vertical line by two, giving lines of 3, 5, 7 and 9
				// pixels: a solid left-pointing triangle.
				if(direction == -1)
				{
					start = new Point (rectangle.Left + 6, rectangle.Top + rectangle.Height/2);
				}
				else
				{
					start = new Point (rectangle.Right - 6,	rectangle.Top + rectangle.Height/2);
				}

				end = start;

				graphics.DrawLine(p, start.X, start.Y, start.X - (direction), start.Y);

				for (increment = 0; increment < 4; increment ++)
				{
					start.Offset(-direction, -1);
					end.Offset(-direction, 1);

					graphics.DrawLine (p, start, end);
				}
				p.Dispose ();
				p = null;
            }
        }

		internal bool ShowArrowButton
		{
			get { return this.showArrowButton; }
		}

        /// <summary>
        /// Relayout with the same order as VisualStylePropagated, run only when the flag actually
        /// changes.
        /// </summary>
        internal void SetCSPropertyShowArrowButton(bool value)
        {
            if (this.showArrowButton != value)
            {
                this.showArrowButton = value;
                System.Drawing.Size oldGap = this.gap;
                this.ComputeSize();
                this.ClientRectangle.Inflate(new Size(this.gap.Width - oldGap.Width, this.gap.Height - oldGap.Height));

                this.ComputeDroppedControlSize(this.columns, this.rows);
                this.ComputeCalendarRectangle();

                this.ComputeShapes(true);
                this.ResolveShapes(true);
                this.Invalidate();
            }
        }

		/// <summary>
		/// Written only by OnPaint; a change reruns the full relayout.
		/// </summary>
		bool ShowHeader
		{
			get { return this.showHeader; }
			set
			{
				if (this.showHeader != value)
				{
					this.showHeader = value;
					this.VisualStylePropagated();
				}
			}
		}

        private void RenderHeaderButton (
            Graphics g,
            Rectangle r,
            MonthLayout day,
            CalendarFormatStyle monthFS)
        {
            // Throwaway ControlStyle colored from the header style; the button is drawn hot when
            // this header is the hovered one.
            ControlStyle CS = new ControlStyle(null);
            CS.ControlColor = monthFS.BackColor;
            CS.ButtonAppearance = this.headerAppearance;

            CS.DrawButton(g, r, (day == this.mouseOverShape), false, monthFS.GetBackgroundBrush(r), null);
            CS.DisposeResources();
            CS = null;
        }

        void RenderHeaderButtonText (
            Graphics g,
            MonthLayout day,
            Rectangle rectangle,
            CalendarFormatStyle monthFS)
        {
            // Caption centered both ways in HeaderFont as adjusted by the style; wrapping is
            // allowed.
            this.DrawText(g,
                                            day.Caption, monthFS.GetFont(this.HeaderFont), monthFS.GetForeBrush(this.ForeColor),
                                            (RectangleF)rectangle,
                                            StringAlignment.Center, StringAlignment.Center,
                                            false);
        }

		#region Minor Cal events
        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            // The bold copy of Font is what ComputeCalendarRectangle measures for the weekday row;
            // until it exists that method measures nothing.
            this.subShapesFont = new Font(this.Font, FontStyle.Bold);
            this.ComputeDroppedControlSize(this.columns, this.rows);
            this.ComputeCalendarRectangle();
            this.ComputeShapes(true);
            this.ResolveShapes(true);
            this.Invalidate();
        }

        /// <summary>
        /// None is kept, Office2003 forces a flat border, and every other combination keeps the
        /// chosen style.
        /// </summary>
        private BorderStyle ResolveDropDownBorderStyle()
        {
            if (this.BorderStyle == BorderStyle.None)
            {
                return this.BorderStyle;
            }
            if (this.VisualStyle == Janus.Windows.CalendarCombo.VisualStyle.Office2003)
            {
                return BorderStyle.Flat;
            }
			return this.BorderStyle;
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.DropDownBorderStyle"]/*' />
        [DefaultValue(Janus.Windows.CalendarCombo.BorderStyle.Flat)]
        [Description("The Calendar´s border style.")]
        public BorderStyle BorderStyle
        {
            get
            {
                return this.dropDownBorderStyle;
            }
            set
            {
                // A border change reruns the full relayout because the frame affects the calendar
                // area.
                if (this.dropDownBorderStyle != value)
                {
					this.dropDownBorderStyle = value;
                    this.VisualStylePropagated();
                }
            }
        }

        internal void ComputeCalendarRectangle ()
        {
            // The calendar area is the client area inset by half the gap on every side.
            this.calendarRectangle = ClientRectangle;
            this.calendarRectangle.Inflate (-this.gap.Width / 2, -this.gap.Height / 2);

            Graphics graphics;
            Size tmpSizeMonth;
            Size tmpSizeYear;
            SizeF requiredSpace;

            // Need to ensure correct string format.
            StringFormat format = new StringFormat();
            format.FormatFlags |= StringFormatFlags.NoWrap;

            try
            {
                // Returns before measuring while either font is unset.
                if (HeaderFont == null || subShapesFont == null)
                {
                    return;
                }

                this.ownerShape = new MonthLayout();

                graphics = CreateGraphics ();
                graphics.PageUnit = GraphicsUnit.Pixel;

                // "ww" serves as a sample: header height is its height in HeaderFont plus 6, and
                // the day column width and weekday-row height come from its size in subShapesFont
                // plus 2 and plus 3.
                requiredSpace = graphics.MeasureString("ww", HeaderFont, 0, format);
                tmpSizeMonth = new Size((int) requiredSpace.Width, (int) requiredSpace.Height);
                this.headerHeight = tmpSizeMonth.Height + 6;

                requiredSpace = graphics.MeasureString("ww", subShapesFont, 0, format);
                tmpSizeYear = new Size((int) requiredSpace.Width, (int) requiredSpace.Height);
				this.weekNumbersWidth = tmpSizeYear.Width + 2;
                this.weekDaysHeight = tmpSizeYear.Height + 3;

				int iterator;

				// A weekday caption wider than the column forces a new width of caption plus 2.
				// For example, if the column is 32 and a caption measures 40, the test 44 > 32
				// passes and the width becomes 42.
				for(iterator = 0; iterator<7; iterator++)
                {
					requiredSpace = graphics.MeasureString(this.daysOfTheWeek[iterator], this.Font) ;

					tmpSizeMonth = new Size((int)requiredSpace.Width,(int)requiredSpace.Height);
					
					if(tmpSizeMonth.Width+4 > this.weekNumbersWidth)
						this.weekNumbersWidth = tmpSizeMonth.Width+2;
				}

				// The template cell is nine column units wide: two margin units plus seven days. A
				// 42-pixel unit gives a 378-pixel month.
				this.shapesWidth = this.weekNumbersWidth;
                Rectangle shape = new Rectangle (0, 0, this.shapesWidth * 2 + this.weekNumbersWidth * 7, this.headerHeight);
                this.ownerShape.SetShapeBounds (shape);
                this.ownerShape.SetBounds (
                    this.weekNumbersWidth,
                    this.weekDaysHeight,
                    this.shapesWidth,
                    new Point (0, 0),
                    this.gap);
                graphics.Dispose ();
                graphics = null;

                this.ComputeDroppedControlSize(this.columns, this.rows);
			}
            catch(Exception ex)
			{
				// Measuring errors are reported in a message box; the format is still disposed and
				// the control repainted.
				MessageBox.Show("Error while evaluating control size: " + ex.ToString());
			}

            format.Dispose ();
            format = null;

            this.Invalidate ();
        }
        #endregion

        DayOfWeek GetStartDayOfWeek(CalendarDayOfWeek cd)
		{
			CalendarDayOfWeek enumDay = cd;

			switch(enumDay)
			{
				case CalendarDayOfWeek.Sunday:
					return DayOfWeek.Sunday;

				case CalendarDayOfWeek.Monday:
					return DayOfWeek.Monday;

				case CalendarDayOfWeek.Tuesday:
					return DayOfWeek.Tuesday;

				case CalendarDayOfWeek.Wednesday:
					return DayOfWeek.Wednesday;

				case CalendarDayOfWeek.Thursday:
					return DayOfWeek.Thursday;

				case CalendarDayOfWeek.Friday:
					return DayOfWeek.Friday;

				case CalendarDayOfWeek.Saturday:
					return DayOfWeek.Saturday;

				// Default, and any value not listed, uses the current culture's first day of the
				// week.
				default:
					return System.Globalization.DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek;
			}
		}

		private bool IsSpanishCulture()
		{
			string languageId = System.Windows.Forms.Application.CurrentCulture.Name;

			// Case-insensitive match on five specific culture names; every other culture, other
			// Spanish ones included, returns false.
			if(String.Compare(languageId,"es-Bo",true)==0 || String.Compare(languageId,"es-CO",true)==0)
				return true;

			if(String.Compare(languageId,"es-ES",true)==0 || String.Compare(languageId,"es-MX",true)==0)
				return true;

			if(String.Compare(languageId,"es-CR",true)==0)
				return true;

			return false;
		}

        private void SetDaysOfTheWeek()
		{
			bool spanishCulture = this.IsSpanishCulture();

			// Captions start at the first day of the week and wrap from Saturday (6) back to
			// Sunday (0); with a Monday start the order is Monday through Saturday, then Sunday.
			int index = (int)GetStartDayOfWeek(firstDayOfWeek);
			string day;

			for(int i=0;i<7;i++)
			{
				if(index==7) 
				{
					index=0;
				}

				day=System.Globalization.DateTimeFormatInfo.CurrentInfo.GetAbbreviatedDayName((DayOfWeek)index);

				// With UseFirstLetter each caption is cut to one character: the first, or the last
				// in the cultures matched by IsSpanishCulture.
				if(dayOfWeekAbbreviation==DayOfWeekAbbreviation.UseFirstLetter)
				{
					if(!spanishCulture) 
					{
						day = day.Substring(0,1);
					}
					else
					{
						day = day.Substring(day.Length-1,1);
					}
				}
				this.daysOfTheWeek[i]=day;
				index++;
			}
		}

		#region firstDayOfWeek
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.FirstDayOfWeek"]/*' />
		[Description("The first day of the week as displayed in the Calendar."),
        DefaultValue(CalendarDayOfWeek.Default)]
        public CalendarDayOfWeek FirstDayOfWeek
        {
            get
            {
                return this.firstDayOfWeek;
            }
            set
            {
                if (firstDayOfWeek != value)
                {
                    this.firstDayOfWeek = value;
					// Shapes are re-dated before the captions are rebuilt; the calendar area is
					// not remeasured for the new captions.
					ComputeShapes(false);
					ResolveShapes(true);
					SetDaysOfTheWeek();
					Invalidate();			
                }
            }
        }
		#endregion

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.DayOfWeekAbbreviation"]/*' />
		[Description("Indicates the format for the days of the week."),
        DefaultValue(Janus.Windows.CalendarCombo.DayOfWeekAbbreviation.UseFirstLetter)]
        public DayOfWeekAbbreviation DayOfWeekAbbreviation
        {
            get
            {
                return this.dayOfWeekAbbreviation;
            }
            set
            {
                if (dayOfWeekAbbreviation != value)
                {
                    this.dayOfWeekAbbreviation = value;
                    // Captions are rebuilt before measuring because ComputeCalendarRectangle sizes
                    // the columns from them.
                    SetDaysOfTheWeek();

                    this.ComputeCalendarRectangle();
                    this.ComputeDroppedControlSize(this.columns, this.rows);

                    this.ComputeShapes(true);
                    this.ResolveShapes(true);

                    this.Invalidate();
                }
            }
        }

        /// <summary>
        /// Draws text with a temporary StringFormat built from the given alignments, disposed right
        /// after drawing.
        /// </summary>
        void DrawText(Graphics g, string text, Font font,
            Brush brush, RectangleF area,
            StringAlignment horizontalAlignment, StringAlignment verticalAlignment,
            bool noWrap)
        {
            StringFormat format = new StringFormat();
            format.Alignment = horizontalAlignment;
            format.LineAlignment = verticalAlignment;
            if (noWrap)
            {
                format.FormatFlags = StringFormatFlags.NoWrap;
            }

            g.DrawString(text, font, brush, area, format);

            format.Dispose();
            format = null;
        }

		#region Contains dates
        /// <summary>
        /// Returns the first month the grid must not reach. For a range shorter than the grid it is
        /// the minimum month plus the cell count; for a grid of 3 with minimum in March and maximum
        /// in April, that is June 1. Otherwise it is one month after MaxDate, keeping its day.
        /// </summary>
        private DateTime FirstMonthLimit ()
        {
            int months;

			months = this.maxDate.Month - this.minDate.Month;
			months = months + (this.maxDate.Year - this.minDate.Year)*12;

			if(months < headersShape.Length - 1)
            {
                return GetNatFirstMonth(minDate).AddMonths(headersShape.Length);
            }
			else
			{
                return this.maxDate.AddMonths(1);
			}
        }

        private DateTime GetNatFirstMonth (DateTime d)
        {
            return (new DateTime (d.Year, d.Month, 1));
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.FirstMonth"]/*' />
        public DateTime FirstMonth
        {
            get
            {
                return this.natFirstMonth;
            }
            set
            {
                try
                {
                    if(natFirstMonth != value)
				    {
                        // The value is compared before it is normalized to the first of its month.
                        if (value.Day != 1)
                            value = new DateTime (value.Year, value.Month, 1);

                        DateTime lastMonth = value;

					    // Needs to be limited
					    if(GetNatFirstMonth (minDate) > value)
					    {
						    FirstMonth = minDate;
						    return;
					    }

					    // lastMonth becomes the last day of the last visible month.
					    if(headersShape.Length>1)
                        {
                            lastMonth = value.AddMonths(headersShape.Length-1);
					    }

					    lastMonth = new DateTime(lastMonth.Year, lastMonth.Month, System.DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month));

                        // A window reaching the limit is pulled back and retried. For example,
                        // with 3 cells and a maximum on December 15, asking for November gives
                        // January 31 ≥ January 15, so the setter retries with October 15, which
                        // normalizes to October 1 and is accepted because December 31 < January
                        // 15.
                        if (FirstMonthLimit() <= lastMonth)
                        {
                            if (headersShape.Length <= 0)
                                FirstMonth = FirstMonthLimit().AddMonths(-1);
                            else
                                FirstMonth = FirstMonthLimit().AddMonths(-headersShape.Length);
                            return;
                        }

                        // The new first month is stored before the shapes are recomputed and
                        // re-dated from it.
                        this.natFirstMonth = value;
                        this.ComputeShapes(false);
                        this.ResolveShapes(true);
				    }
                }
                catch(Exception ex)
			    {
				    // Errors are shown in a message box and the previous first month stays.
				    MessageBox.Show(ex.ToString());
			    }
            }
        }

		/// <summary>
		/// Dates the grid in row-major order from natFirstMonth, with minimum and maximum applied
		/// to every cell; a 2×3 grid starting in November shows November, December, January, then
		/// February, March, April.
		/// </summary>
		void ResolveShapes(bool propagateAllChanges)
		{
            bool first;
            bool last;
			DateTime iterator = this.natFirstMonth;

            for (int currentRow = 0; currentRow < rows; currentRow++)
            {
                for (int currentColumn = 0; currentColumn < columns; currentColumn++)
                {
                    MonthLayout shape = (headersShape [currentRow, currentColumn]);
                    shape.Month = iterator.Month;

                    shape.Year = iterator.Year;
					shape.SetMinDate(minDate);
					shape.SetMaxDate(maxDate);

					// Only the top-left and bottom-right cells are flagged as first and last,
					// which the month layout receives together with the first day of the week.
					first = (currentRow == 0 & currentColumn == 0);
					last = (currentRow == (rows - 1) & currentColumn == columns - 1);

					shape.SetIfFirstOrLast(first, last, this.firstDayOfWeek,
						System.Windows.Forms.Application.CurrentCulture.DateTimeFormat);
                    iterator = iterator.AddMonths(1);
                }
            }

			// The visible range runs from the first cell's lower date to the last cell's upper
			// date.
			if (headersShape.Length > 0)
			{
				this.ComputeAvailableBounds (new DateRange(
					headersShape [0, 0].DateRange.lowerDate,
					headersShape [rows - 1, columns - 1].DateRange.upperDate));
			}

			if (propagateAllChanges)
			{
				ResolveBoldedDates(true);
            }
			Invalidate();
		}

		private void ComputeAvailableBounds(DateRange bounds)
		{
			if(availableBounds.upperDate != bounds.upperDate
				|| availableBounds.lowerDate != bounds.lowerDate)
			{
				availableBounds = bounds;
			}
		}

        [Description("The scroll rate for Calendar control."), DefaultValue(1)]
        public int ScrollChange
        {
            get { return this.scrollChange; }
            set
            {
                // Zero becomes 1; a negative value is stored as is and reverses both arrows.
                if (value == 0)
                    value = 1;

                this.scrollChange = value;
            }
        }

		#region BoldedDates

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.BoldedDates"]/*' />
        [Description("The array of DateTime objects that determines which nonrecurring dates are displayed in bold."), Localizable(true)]
        public DateTime[] BoldedDates
        {
            get { return this.boldedDates; }
            set
            {
                // Days are marked on assignment and repainted; the array is used as given, not
                // copied.
                boldedDates = value;
                this.ResolveBoldedDates(false);
                this.Invalidate();
            }
        }

		public void ResetBoldedDates()
		{
			// An empty array, so ShouldSerializeBoldedDates returns false.
			BoldedDates = new DateTime[0];
		}

		/// <returns>bool ShouldSerialize</returns>
		public bool ShouldSerializeBoldedDates()
		{
			return boldedDates.Length>0;
		}

		[Description("The array of DateTime objects that determines which annual days are displayed in bold."), Localizable(true)]
		public DateTime[] AnnuallyBoldedDates
		{
            get { return this.annuallyBoldedDates; }
            set
            {
                annuallyBoldedDates = value;
                this.ResolveBoldedDates(false);
                this.Invalidate();
            }
		}

		/// <returns>bool ShouldSerializeAnnuallyBoldedDates</returns>
		public bool ShouldSerializeAnnuallyBoldedDates()
		{
			return annuallyBoldedDates.Length>0;
		}

		public void ResetAnnuallyBoldedDates()
		{
			AnnuallyBoldedDates = new DateTime[0];
		}


        /// <summary>
        /// One-time dates are found through the visible range; dates outside it are skipped. Annual
        /// dates are rebuilt with each cell's year, skipping February 29 in non-leap years. They
        /// are marked only when strictly after the cell's lower date and strictly before its upper
        /// date.
        /// </summary>
        void ResolveBoldedDates(bool nothingDone)
        {
            try
            {

                int row;
                int column;
                for (row = 0; row < this.boldedDates.Length; row++)
                {
                    DateTime tmpDate = this.boldedDates[row];
                    CalendarDay day;

                    MonthLayout shape = this.HitTest(tmpDate);
					if(shape!=null)
					{
						day = shape.GetDayAt(tmpDate);
						if(day!=null)
						{
							day.SetIsBolded(true);
                        }
					}
                    shape = null;
                    day = null;
                }

                
                for (row = 0; row < this.annuallyBoldedDates.Length; row++)
                {
                    DateTime tmpDate = this.annuallyBoldedDates[row];

					for(column=0;column<=headersShape.GetUpperBound(0);column++)
					{
						for(int tmpIterator=0;tmpIterator<=headersShape.GetUpperBound(1);tmpIterator++)
						{
							MonthLayout shape=headersShape [column,tmpIterator];

							if(tmpDate.Month==2 && tmpDate.Day==29 && !DateTime.IsLeapYear(shape.Year))
								continue;

							DateTime date=new DateTime(shape.Year,tmpDate.Month,tmpDate.Day);

							if(date>shape.DateRange.lowerDate)
							{
								if(date<shape.DateRange.upperDate)
								{
									CalendarDay day=shape.GetDayAt(date);

									if(day!=null)
									{
										day.SetIsBolded(true);
									}
								}
							}
						}
					}
                }
            }
            catch(Exception ex)
			{
				MessageBox.Show("Error while evaluating bolded dates: " + ex.ToString());
			}
        }
		#endregion
		#endregion
		#region Days and dates

        /// <summary>
        /// DateTime.MinValue means "no date" and, like any date outside the visible range, returns
        /// null; otherwise the first cell whose range contains the date is returned.
        /// </summary>
        MonthLayout HitTest(DateTime tmpDate)
        {
			if(tmpDate==DateTime.MinValue)
				return null;

			if(tmpDate<availableBounds.lowerDate || tmpDate>availableBounds.upperDate)
				return null;

            for (int row = 0; row < this.rows; row++)
            {
                for (int column = 0; column < this.columns; column++)
                {
                    MonthLayout shape = headersShape [row, column];
                    if (tmpDate >= shape.DateRange.lowerDate &&
                        tmpDate <= shape.DateRange.upperDate)
                    {
                        return shape;
                    }
                }
            }
            return null;
        }

        internal DateTime SelectedDate
        {
            get { return this._selDate; }
            set
            {
                // Every assignment clears the None state, even when the date is unchanged.
                this.nullSelected = false;
                if (this._selDate != value.Date)
                {
					// Only the date part is kept.
					this._selDate = value.Date;

					// A date before the first visible month scrolls so its month becomes the first
					// cell.
					if (_selDate < this.natFirstMonth)
					{
						this.FirstMonth = new DateTime (_selDate.Year, _selDate.Month, 1);
					}
					else
					{
						DateTime lastDate;

						// With several cells the bound is the end of the last visible month. With
						// one cell it is the end of the month before, so any later date resets
						// FirstMonth to the date's own month, which is a no-op for a date inside
						// the shown month.
						if(headersShape.Length>1)
						{
							lastDate = this.natFirstMonth.AddMonths(headersShape.Length-1);
						}
						else
						{
							lastDate = this.natFirstMonth.AddMonths(-1);
						}

						lastDate = new DateTime(lastDate.Year, lastDate.Month, System.DateTime.DaysInMonth(lastDate.Year, lastDate.Month));
						// A date after the window scrolls so its month lands in the last cell.
						// With 3 cells showing January to March, picking a May date makes
						// FirstMonth March.
						if(_selDate > lastDate)
                        {
                            lastDate = new DateTime(_selDate.Year, _selDate.Month, 1);
							lastDate=lastDate.AddMonths(-(headersShape.Length-1));
							FirstMonth=lastDate;
						}
					}

                    Invalidate();
				}
			}
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.GetDateAt(System.Int32,System.Int32)"]/*' />
		public DateTime GetDateAt(int x, int y)
        {
            // Strict hit test: a point on no day returns DateTime.MinValue.
            CalendarDay day = this.HitTestPart(x, y, true);
			if (day != null)
            {
				return day.Date.Date;
			}

			return DateTime.MinValue;
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.GetDateAt(System.Drawing.Point)"]/*' />
		public DateTime GetDateAt(Point pt)
        {
            return GetDateAt(pt.X, pt.Y);
		}
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.GetDateAt"]/*' />
        public DateTime GetDateAt()
        {
            // Uses the current cursor position converted to client coordinates.
            Point mousePosition = PointToClient(Cursor.Position);

            return GetDateAt(mousePosition.X, mousePosition.Y);
        }
			
        /// <summary>
        /// Looks up the visible day for a date; MinValue or a date outside the grid gives null.
        /// </summary>
        CalendarDay FindDay(DateTime tmpDate)
		{
			if(tmpDate==DateTime.MinValue)
				return null;

			if(tmpDate<availableBounds.lowerDate || tmpDate>availableBounds.upperDate)
				return null;

            MonthLayout shape = this.HitTest(tmpDate);
            if(shape!=null)
            {
                return shape.GetDayAt(tmpDate);
            }
            return null;
        }

        /// <summary>
        /// Repaints only that day's cell, and does nothing when the date is not visible.
        /// </summary>
        void PaintDay(DateTime tmpDate)
		{
			CalendarDay shape = this.FindDay(tmpDate);

			if(shape!=null)
			{
				Invalidate(shape.Bounds);
			}
		}
        #endregion
        #region keyboard

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.IsInputKey(System.Windows.Forms.Keys)"]/*' />
        protected override bool IsInputKey(Keys keyData)
        {
            // Claiming the arrow keys as input keys sends them to OnKeyDown instead of focus
            // navigation. The arrow cases in ProcessDialogKey are then reached mainly through
            // CallProcessDialogKey.
            if ((keyData == Keys.Down) || (keyData == Keys.Up) ||
                (keyData == Keys.Left) || (keyData == Keys.Right))
                return true;
            return base.IsInputKey (keyData);
        }
        #endregion

		#region Traductible properties

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.oSelectedFormatStyle"]/*' />
		[Description("The CalendarFormatStyle object used to draw the selected days in the Calendar."),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public CalendarFormatStyle SelectedFormatStyle
        {
            // Getter only: the style object is edited in place and serialized as content.
            get { 
				return this.selectedFormatStyle; 
			}
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.SelectedFormatStyle"]/*' />
        public bool ShouldSerializeSelectedFormatStyle()
        {
            return selectedFormatStyle.ShouldSerialize();
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetSelectedFormatStyle"]/*' />
        public void ResetSelectedFormatStyle()
		{
			// Resets the style's own settings and repaints; the object itself is kept.
			this.selectedFormatStyle.Reset();
			Invalidate();
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.TrailingFormatStyle"]/*' />
		[Description("The CalendarFormatStyle used to draw the trailing days."),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public CalendarFormatStyle TrailingFormatStyle
        {
            get { return this.trailingFormatStyle; }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.TrailingFormatStyle"]/*' />
        public bool ShouldSerializeTrailingFormatStyle()
        {
            return trailingFormatStyle.ShouldSerialize();
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetTrailingFormatStyle"]/*' />
        public void ResetTrailingFormatStyle()
		{
			this.trailingFormatStyle.Reset();
			Invalidate();
		}
        #endregion
		#region Overrides

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.BackgroundImage"]/*' />
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		new public Image BackgroundImage 
		{ 
			get { return base.BackgroundImage;} 
			set { base.BackgroundImage=value;} 
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.Text"]/*' />
		[DefaultValue(""), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Browsable(false)]
		new public string Text 
		{ 
			get { return base.Text;} 
			set { base.Text=value;} 
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.Dock"]/*' />
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), 
		DefaultValue(DockStyle.None)]  	
		new public DockStyle Dock
		{
			get{return base.Dock;}
			set { base.Dock=value;}
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.Location"]/*' />
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)] 
		new public Point Location
		{
            get
            {
                return base.Location;
            }
            set
            {
                base.Location = value;
            }
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.Size"]/*' />
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)] 
		new public Size Size
		{
			get { return base.Size;}
			set { base.Size=value;}
		}
        #endregion

        #region MonthFormatStyle

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.DaysFormatStyle"]/*' />
		[Description("The CalendarFormatStyle object used to draw the days of the months."), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(ExpandableObjectConverter))]
		public CalendarFormatStyle DaysFormatStyle
		{
			get { return this.monthFormatStyle;}
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.DaysFormatStyle"]/*' />
		public bool ShouldSerializeDaysFormatStyle()
		{
			return monthFormatStyle.ShouldSerialize();
		}

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetDaysFormatStyle"]/*' />
		public void ResetDaysFormatStyle()
		{
			this.monthFormatStyle.Reset();
			Invalidate();
		}
        #endregion
		#region HeaderFormatStyle
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.HeaderFormatStyle"]/*' />
		[Description("The CalendarFormatStyle used to draw the header in the Calendar control."), 
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public CalendarFormatStyle HeaderFormatStyle
        {
            get { return this.headerFormatStyle; }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.HeaderFormatStyle"]/*' />
        public bool ShouldSerializeHeaderFormatStyle()
        {
            return headerFormatStyle.ShouldSerialize();
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetHeaderFormatStyle"]/*' />
        public void ResetHeaderFormatStyle()
        {
            this.headerFormatStyle.Reset();
            Invalidate();
        }
        #endregion
		#region DayHeadersStyle
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.DayHeadersFormatStyle"]/*' />
		[Description("The CalendarFormatStyle object used to draw the section that displays the day of the week."), 
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public CalendarFormatStyle DayHeadersFormatStyle
        {
            get { return this.dayHeadersFormatStyle; }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.DayHeadersFormatStyle"]/*' />
        public bool ShouldSerializeDayHeadersFormatStyle()
        {
            return dayHeadersFormatStyle.ShouldSerialize();
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetDayHeadersFormatStyle"]/*' />
        public void ResetDayHeadersFormatStyle()
        {
            this.dayHeadersFormatStyle.Reset();
            Invalidate();
        }
        #endregion
		#region MonthBackgroundStyle
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.MonthBackgroundStyle"]/*' />
		[Description("The CalendarBackgroundStyle object used to draw the background of the month in the Calendar."), 
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        TypeConverter(typeof(ExpandableObjectConverter))]
        public CalendarBackgroundStyle MonthBackgroundStyle
        {
            get { return this.monthBackgroundStyle; }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.MonthBackgroundStyle"]/*' />
        public bool ShouldSerializeMonthBackgroundStyle()
        {
            return monthBackgroundStyle.ShouldSerialize();
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetMonthBackgroundStyle"]/*' />
        public void ResetMonthBackgroundStyle()
        {
            this.monthBackgroundStyle.Reset();
            Invalidate();
        }
        #endregion
        #region Keyboard OverridesKeyDown
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.OnKeyDown(System.Windows.Forms.KeyEventArgs)"]/*' />
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);

            // Arrow keys move the selection by a day or a week; SelectedDate scrolls the grid when
            // the date leaves it.
            switch (e.KeyData)
            {
                case Keys.Left:
                    this.SelectedDate = this.SelectedDate.AddDays(-1);
                    break;
                case Keys.Right:
                    this.SelectedDate = this.SelectedDate.AddDays(1);
                    break;
                case Keys.Up:
                    this.SelectedDate = this.SelectedDate.AddDays(-7);
                    break;
                case Keys.Down:
                    this.SelectedDate = this.SelectedDate.AddDays(7);
                    break;
            }
        }
        #endregion
		#region TodayRectColor
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.TodayRectColor"]/*' />
		[Description("Indicates the color of the frame in today´s date.")]
        public Color TodayRectColor
        {
            get { return this.todayRectangleFrameColor; }
            set
            {
                if (todayRectangleFrameColor != value)
                {
					this.todayRectangleFrameColor = value;
                    Invalidate();
                }
            }
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ShouldSerializeTodayRectColor"]/*' />
        public bool ShouldSerializeTodayRectColor()
        {
            // DarkRed is the default frame color, matching ResetTodayRectColor.
            return !(this.todayRectangleFrameColor.Equals(System.Drawing.Color.DarkRed));
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.ResetTodayRectColor"]/*' />
        public void ResetTodayRectColor()
        {
            this.TodayRectColor = System.Drawing.Color.DarkRed;
        }
        #endregion
		#region Show today´s Rectangle
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.ShowTodayRect"]/*' />
		[Description("Indicates whether today's date its framed."), DefaultValue(true)]
        public bool TodayRect
        {
            get { return this.showTodayRect; }
            set
            {
                if (this.showTodayRect != value)
                {
                    this.showTodayRect = value;
                    Invalidate();
                }
            }
        }
        #endregion

        #region Maximum Date
        internal DateTime MaxDate
        {
            get { return this.maxDate; }
            set
            {
                if (this.maxDate != value)
                {
                    // The maximum must not be earlier than MinDate and must not pass the upper
                    // limit checked below; both failures throw before anything changes.
                    if (value < this.minDate)
                    {
                        throw new ArgumentOutOfRangeException(
                            "The date must be greater than or equal to MinDate");
                    }
                    if (value > new System.DateTime(9998, 12, 31))
                    {
                        throw new ArgumentOutOfRangeException(
                            value.ToShortDateString() +
                            " is not a valid date. It must be an earlier date than 12/31/9998.");
                    }

                    this.maxDate = value;
                    // The picker receives the same limit so it cannot choose a month beyond it.
                    this.dropDownControl.MaxDate = this.maxDate;

					// last becomes the last day of the last visible month.
					DateTime last = this.natFirstMonth;

					if(headersShape.Length>1)
					{
						last = this.natFirstMonth.AddMonths(headersShape.Length-1);
					}

					last = new DateTime(last.Year, last.Month, System.DateTime.DaysInMonth(last.Year, last.Month));

					// A maximum before that end scrolls back so its month sits in the last cell.
					// For example, with 3 cells and a maximum in May, FirstMonth becomes March
					// (normalized to the 1st).
					if(this.maxDate<last)
					{
						FirstMonth = this.maxDate.AddMonths(-(headersShape.Length - 1));
						return;
					}
				}
			}
		}

        internal void ActivateTodayDate()
        {
            // Sets MaxDate to the latest date minus one year, exactly the largest value the setter
            // accepts; IsActivatedTodayDate compares against this same value.
            System.DateTime date = System.DateTime.MaxValue;
            date = date.Date;
            MaxDate = date.AddYears(-1);
        }
        internal bool IsActivatedTodayDate()
        {
            return !(this.maxDate.Equals(DateTime.MaxValue.Date.AddYears(-1)));
        }
        #endregion

        #region Minimum Date
        internal DateTime MinDate
        {
            get { return minDate; }
            set
            {
                if (this.minDate != value)
                {
                    // Both checks use the date part, but the full value, time included, is stored.
                    if (value.Date > this.maxDate)
                    {
                        throw new ArgumentOutOfRangeException(
							"The date must be less than or equal to MaxDate");
					}
                    if (value.Date < new System.DateTime(1, 2, 1))
                    {
                        throw new ArgumentOutOfRangeException(
                            value.ToShortDateString() +
                            " is not a valid date. It must be a later date than 2/1/0001.");
                    }
                    this.minDate = value;
                    this.dropDownControl.MinDate = this.minDate;

                    // A minimum after the first visible month scrolls the grid to start there.
                    if (this.minDate > this.FirstMonth)
                    {
                        this.FirstMonth = this.minDate;
                    }
                }
            }
        }

        internal bool IsMinDateChanged()
        {
            return !(this.minDate.Equals(DateTime.MinValue.AddMonths(1)));
        }

        /// <summary>
        /// Restores one month after DateTime.MinValue, the smallest minimum the setter accepts;
        /// IsMinDateChanged compares against it.
        /// </summary>
        internal void ResetMinDate()
        {
            System.DateTime date = System.DateTime.MinValue;
            MinDate = date.AddMonths(1);
        }
        #endregion

        #region Methods extended for Today Date
		/// <summary>
		/// Counts calendar days inclusively and ignores order and time: the same day gives 1,
		/// adjacent days give 2.
		/// </summary>
		int DateDiff(DateTime dt1,DateTime dt2)
		{
			DateTime d1 = dt1.Date;
			DateTime d2 = dt2.Date;

			TimeSpan diff=d1.Subtract(d2);
            
			int days = diff.Days;

			if(days < 0)
				days = -days;

			return days+1;
		}
        #endregion

        public override Color BackColor
        {
            get { return base.BackColor; }
            set { base.BackColor = value; }
        }

        /// <summary>
        /// Window is treated as the default back color, matching InitializeCalendarComponent and
        /// ResetBackColor.
        /// </summary>
        public bool ShouldSerializeBackColor()
        {
            return !this.BackColor.Equals(SystemColors.Window);
        }

        public override void ResetBackColor()
        {
            this.BackColor = SystemColors.Window;
        }

        public override Color ForeColor
        {
            get { return base.ForeColor; }
            set { base.ForeColor = value; }
        }

        public bool ShouldSerializeForeColor()
        {
            return !this.ForeColor.Equals(SystemColors.WindowText);
        }

        public override void ResetForeColor()
        {
            base.ForeColor = SystemColors.WindowText;
        }
        
        // Method to return the Default Control Style of the Monthcalendar
        internal ControlStyle GetGlobalControlStyle()
        {
            // Created lazily without an owner; after SetControlStyle(null) the next call builds a
            // new one.
            if (this.controlStyle == null)
            {
                this.controlStyle = new ControlStyle(null);
            }
            return this.controlStyle;
        }

        internal void SetControlStyle (ControlStyle value)
        {
            this.controlStyle = value;
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="P:Janus.Windows.CalendarCombo.Calendar.Visible"]/*' />
        [DefaultValue(true), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
        new public bool Visible
        {
            get { return base.Visible; }
            set
            {
                base.Visible = value;
            }
        }

        #region Drop Methods
        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.Drop(System.Drawing.Rectangle,System.Object,System.Int32,System.Int32)"]/*' />
        protected internal virtual void Drop(Rectangle rect, object owner, int columns, int rows)
        {
        }

        /// <include file='doc/Calendar.xml' path='doc/members/member[@name="M:Janus.Windows.CalendarCombo.Calendar.UnDrop(System.Boolean)"]/*' />
        protected internal virtual void UnDrop(bool cancel)
        {
            // Does nothing unless open as a drop-down, and also returns while the month picker is
            // still open, so closing the picker does not close the calendar.
            if (!this.droppedDownControl)
            {
                return;
            }
            if ((this.dropDownControl != null) && (this.dropDownControl.IsDropped))
            {
                return;
            }
			
            // Capture is released and the flag cleared before the owner is notified, so a
            // reentrant UnDrop from the owner returns at once.
            PaintHelper.SetCapture(this, false);
            this.droppedDownControl = false;
			
			if(this.dropOwner!=null)
			{
				// The owner is told once whether the close was a cancel, then cleared.
				this.dropOwner.OnDropListHide(cancel);
				this.dropOwner = null;
			}
        }
        #endregion

		/// <summary>
		/// Lets the owning control forward keys into this calendar's dialog-key handling.
		/// </summary>
		internal bool CallProcessDialogKey (Keys keys)
		{
			return ProcessDialogKey(keys);
		}

		protected override bool ProcessDialogKey(Keys keyData)
		{
			switch(keyData)
			{
				// Enter accepts and closes. Escape closes the picker if present and then cancels.
				// F4 and Alt+Up/Down accept and close. PageUp/PageDown move a month and arrows
				// move by a day or a week. Unlisted keys return false.
				case Keys.Enter:
					this.UnDrop(false);
					break;

				case Keys.Escape:
                    if (this.dropDownControl != null)
                    {
                        this.dropDownControl.UnDrop(false);
                    }
					UnDrop(true);
					break;

				case Keys.PageDown:
					this.SelectedDate = SelectedDate.AddMonths(1);
					break;

				case Keys.PageUp:
					this.SelectedDate = SelectedDate.AddMonths(-1);
					break;

				case Keys.Down:
					this.SelectedDate = SelectedDate.AddDays(7);
					break;

				case Keys.Up:
					this.SelectedDate = SelectedDate.AddDays(-7);
					break;

				case Keys.Right:
					this.SelectedDate = SelectedDate.AddDays(1);
					break;

				case Keys.Left:
					this.SelectedDate = SelectedDate.AddDays(-1);
					break;

				case Keys.F4:
				case Keys.Alt | Keys.Down:
				case Keys.Up | Keys.Alt:
					this.UnDrop(false);
					break;
				
				default:
					return false;
			}

			return true;
		}

		private FooterButton MouseOverFooterButton
		{
			get { return this.mouseOverFooterButton; }
		}

        /// <summary>
        /// Nothing happens when the button is unchanged; otherwise the old one loses its hover
        /// state before the new one gains it.
        /// </summary>
        private void SetMouseOverFooterButton(FooterButton newShape)
        {
            if (this.mouseOverFooterButton != newShape)
            {
                if (this.mouseOverFooterButton != null)
                    this.mouseOverFooterButton.SetMouseOverState(false);

                this.mouseOverFooterButton = newShape;
                if (this.mouseOverFooterButton != null)
                    this.mouseOverFooterButton.SetMouseOverState(true);
            }
        }

		private FooterButton PressedFooterButton
		{
			get { return this.pressedFooterButton; }
		}

        /// <summary>
        /// Same change-only switch for the pressed state, used by the mouse handlers to track the
        /// armed footer button.
        /// </summary>
        private void SetPressedFooterButton(FooterButton newShape)
        {
            if (this.pressedFooterButton != newShape)
            {
                if (this.pressedFooterButton != null)
                    this.pressedFooterButton.SetPressedState(false);

                this.pressedFooterButton = newShape;
                if (this.pressedFooterButton != null)
                    this.pressedFooterButton.SetPressedState(true);
            }
        }

		internal string TodayButtonCaption
		{
			get { return this.todayButtonCaption; }
		}

        internal void SetTodayButtonCaption(string text)
		{
			this.todayButtonCaption = text;
		}

		internal string NullButtonCaption
		{
			get { return this.nullButtonCaption; }
		}

        internal void SetNullButtonCaption(string text)
		{
			this.nullButtonCaption = text;
		}

        /// <summary>
        /// Receives the picker's result and scrolls so the picked month appears in the header that
        /// was pressed. For example, header index 2 and a picked June give FirstMonth April; a null
        /// or MinValue result leaves the grid as is.
        /// </summary>
        internal void OnDayClick(object dateTime)
        {
            this.SetPressedButton(null);

            if (dateTime != null && (DateTime) dateTime != DateTime.MinValue)
            {
                this.FirstMonth = ((DateTime) dateTime).AddMonths(-currentMonthIndex);
            }

            // Stops any auto-repeat and, in drop-down mode, re-captures the mouse so the calendar
            // keeps receiving clicks after the picker closes.
            timer1.Interval = 200;
            timer1.Enabled = false;
			if(droppedDownControl)
					PaintHelper.SetCapture(this, true);
        }

        void OnTodayButtonClick()
        {
            // Selects today (scrolling to it if needed), then closes as accepted; a CalendarCombo
            // owner is taken before UnDrop clears dropOwner and then raises its Today event.
            this.SelectedDate = DateTime.Today;
            if (this.dropOwner is CalendarCombo)
            {
                CalendarCombo tmp = (CalendarCombo) this.dropOwner;
                this.UnDrop(false);
                tmp.RaiseTodayButtonClick();
                tmp = null;
            }
            else
                this.UnDrop(false);
        }

        void OnNullButtonClick ()
        {
            // Marks no selection so no day is drawn selected; a CalendarCombo owner is closed
            // first and then has its date removed.
            this.nullSelected = true;
            if (this.dropOwner is CalendarCombo)
            {
                CalendarCombo tmp = (CalendarCombo) this.dropOwner;
                this.UnDrop(false);
                tmp.RemoveDate();
                tmp = null;
            }
            else
                this.UnDrop(false);
        }

        /// <summary>
        /// Any SelectedDate assignment clears this again.
        /// </summary>
        internal bool NullSelected
        {
            get { return this.nullSelected; }
            set { this.nullSelected = value; }
        }

        internal bool GoTodayHeader
		{
			get { return this.goTodayHeader; }
			set { this.goTodayHeader = value; }
		}
		
		internal bool GoTodayFooter
		{
			get { return this.goTodayFooter; }
			set { this.goTodayFooter = value; }
		}

        internal bool GoNullFooter
		{
			get { return this.goNullFooter; }
			set { this.goNullFooter = value; }
		}

        internal delegate void SelectedDateChangedHandler(DateTime SelDate);
	}
}
