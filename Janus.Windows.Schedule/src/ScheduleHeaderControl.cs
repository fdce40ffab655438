/*
 * Paints the header strip above the schedule's day columns. Each paint fills the background,
 * paints the time navigator column and the all-day area, then draws the date headers (and owner
 * headers) clipped to the region right of the time navigator, the optional navigator buttons, and
 * finally the schedule's appointment renderers. Renderers that reach past the bottom edge are
 * hidden, and a Manual-mode HiddenAppointmentsButton is kept in the bottom-right corner. A left
 * press on a navigator rectangle moves the schedule one step at once, and the timer repeats the
 * move while the mouse stays captured. Setting Days, HideScrollbars, resizing and navigating all
 * set reset, which makes the next paint call LayoutHeaders first.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Resources;
using System.Drawing.Drawing2D;

namespace Janus.Windows.Schedule
{
    internal partial class ScheduleHeaderControl : Control
    {
        #region Private Fields
        /// <summary>
        /// Supplies every size, style, drawing routine and navigation call used here. It must not
        /// be null, because the constructor and the paint code dereference it without checks.
        /// </summary>
        private Schedule schedule = null;
        private IContainer components;
        /// <summary>
        /// Number of header columns. It is clamped to schedule.DayColumns when that is positive,
        /// and DrawHeaders raises it to at least 1.
        /// </summary>
        internal int dayColumns = 0;
        internal int headerColumns = 0;
        /// <summary>
        /// Hit-test areas for the previous and next navigator buttons. While they are
        /// Rectangle.Empty, Contains is false for every point, so the navigation code does nothing.
        /// </summary>
        private Rectangle leftHeaderNavigator = System.Drawing.Rectangle.Empty;
        private Rectangle rightHeaderNavigator = System.Drawing.Rectangle.Empty;
        internal DayColumnCollection headerPainter = new DayColumnCollection();
        /// <summary>
        /// Drives auto-repeat navigation while a navigator is held down. It is owned by components,
        /// so Dispose releases it.
        /// </summary>
        private Timer timer;
        /// <summary>
        /// Height of one header row. It also serves as the width reserved for each navigator button
        /// when hideScrollbars is true, and as the shift applied to a header that straddles the
        /// time navigator edge.
        /// </summary>
        internal int rowHeight;
        /// <summary>
        /// Created lazily by OnPaint when some appointment overflows, and disposed by OnPaint when
        /// none does.
        /// </summary>
        private HiddenAppointmentsButton prevAppDrawer = null;

        private DateCollection days = null;
        private int leftDayPanel;
        private ScheduleDayOfWeek workWeek;
        private ScheduleDayOfWeek startDay;
        private ScrollBarStyle scrollBarStyle1;

        /// <summary>
        /// headers holds the date row that hit-testing and separator lines use. headerOwners holds
        /// the second row, which is drawn only when an owners column is shown.
        /// </summary>
        internal HeaderItemCollection headers;
        internal HeaderItemCollection headerOwners;

        internal bool hasOwnersColumn = false;
        /// <summary>
        /// PaintHeaders sets this to false as soon as one header's long date text does not fit its
        /// visible width.
        /// </summary>
        private bool autoSize = true;
        /// <summary>
        /// Pressed state of each navigator. Their setters start and stop the repeat timer, and
        /// OnTimerTick reads them to pick a direction.
        /// </summary>
        private bool leftNavigatorRightArrow = false;
        private bool rightNavigatorRightArrow = false;
        /// <summary>
        /// Hover state of the left and right navigators. It is passed to PaintCommand on each
        /// repaint of that button.
        /// </summary>
        private bool hotHeaderNavigators1 = false;
        private bool hotHeaderNavigators2 = false;
        /// <summary>
        /// Set to true by OnPaint when a renderer reaches below the control; this class never sets
        /// it back. OnPaint uses it to decide whether to keep or dispose the hidden-appointments
        /// button.
        /// </summary>
        internal bool hasHiddenAppointments = false;
        /// <summary>
        /// The single header whose Selected flag is true, or null. SetSelectedHeader clears the old
        /// one before setting the new one.
        /// </summary>
        private HeaderItem highlightedHeader = null;
        private bool hideScrollbars = false;
        /// <summary>
        /// Tested by OnDoubleClick so that double-clicks on a navigator rectangle are swallowed.
        /// </summary>
        private Point mouseLocation = Point.Empty;

        /// <summary>
        /// When true, OnPaint calls LayoutHeaders before drawing anything.
        /// </summary>
        internal bool reset = true;
        /// <summary>
        /// Cached all-day background brush from GetAllDayBackgroundBounds. PaintCommands disposes
        /// it and sets it to null after each paint, so every paint builds it fresh.
        /// </summary>
        private Brush brush = null;
        private Brush brush2 = null;
        #endregion

        #region Constructors
        /// <summary>
        /// dates must not be null, because Days.Count is read right away. Assigning Days here also
        /// sets reset, so the first paint lays out the headers.
        /// </summary>
        internal ScheduleHeaderControl(Schedule schedule, DateCollection dates, int rowHeight, int leftDayPanel, ScheduleDayOfWeek workWeek, ScheduleDayOfWeek startDay)
        {
            //
            // Init
            //
            this.Days = dates;
            this.rowHeight = rowHeight;
            this.LeftDayPanel = leftDayPanel;
            this.workWeek = workWeek;
            this.startDay = startDay;
            this.schedule = schedule;
            this.dayColumns = Days.Count;

            // Navigator buttons are shown exactly when the schedule uses day navigation buttons.
            // The HideScrollbars setter only reacts when the value differs from the initial false.
            this.HideScrollbars = schedule.DayNavigationButtons;
            this.scrollBarStyle1 = schedule.ScrollBarStyle;

            //
            // Init components
            //
            this.InitializeComponent();

            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            this.SetStyle(ControlStyles.DoubleBuffer, true);
        }
        #endregion

        /// <summary>
        /// The first tick comes after the DoubleClickTime delay set when the press began. Every
        /// later tick comes after 150 ms. For example, with a 500 ms double-click time, moves
        /// happen at 0, 500, 650, 800 ms and so on. The timer switches itself off once mouse
        /// capture is lost. The left navigator takes priority if both flags are set.
        /// </summary>
        void OnTimerTick(object sender, EventArgs e)
        {
            this.timer.Interval = 150;
            if (!this.Capture)
            {
                this.timer.Enabled = false;
                return;
            }
            if (this.leftNavigatorRightArrow)
            {
                this.NavigatePreviousDays();
                return;
            }
            if (this.rightNavigatorRightArrow)
            {
                this.NavigateNextDays();
            }
        }

        /// <summary>
        /// A double-click on a navigator only navigates. Skipping the base call keeps the
        /// DoubleClick event from reaching handlers.
        /// </summary>
        protected override void OnDoubleClick(EventArgs e)
        {
            if (this.leftHeaderNavigator.Contains(this.mouseLocation) ||
                this.rightHeaderNavigator.Contains(this.mouseLocation))
                return;

            base.OnDoubleClick(e);
        }

        /// <summary>
        /// Left presses on a navigator are consumed here. CheckHeaderNavigators marks the button
        /// hot and pressed, which moves the schedule and starts the repeat timer, and the base
        /// MouseDown event is not raised.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            Point clickPoint = new Point(e.X, e.Y);
            
            // Click selection applies to unthemed Normal headers and to PopUp and FlatBorderless
            // headers whether themed or not. Themed Normal headers skip it.
            if ((!this.schedule.HasVisualThemes(ThemedArea.Headers) && this.schedule.HeaderAppearance == Appearance.Normal) || 
                this.schedule.HeaderAppearance == Appearance.PopUp || this.schedule.HeaderAppearance == Appearance.FlatBorderless)
            {
                HeaderItem header = this.GetHeaderFromPoint(clickPoint);
                this.SetSelectedHeader(header);
            }

            // Only left presses, and only while navigator buttons are shown, can trigger
            // navigation.
            if (e.Button == MouseButtons.Left && this.HideScrollbars && this.CheckHeaderNavigators(clickPoint, true, true))
                return;
            base.OnMouseDown(e);
        }

        #region Private Methods
        private void InitializeComponent()
        {
            this.components = new Container();
            this.timer = new Timer(this.components);
            this.timer.Interval = 150;
            this.timer.Tick += new EventHandler(this.OnTimerTick);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region Non Public Properties
        /// <summary>
        /// Compares by reference, so a different collection instance sets reset. Changing the
        /// contents of the same instance does not.
        /// </summary>
        internal DateCollection Days
        {
            get { return this.days; }
            set
            {
                if (this.days != value)
                {
                    this.days = value;
                    this.reset = true;
                }
            }
        }

        /// <summary>
        /// X offset at which PaintCommand starts the header-row background brush for the navigator
        /// buttons.
        /// </summary>
        internal int LeftDayPanel
        {
            get { return this.leftDayPanel; }
            set { this.leftDayPanel = value; }
        }
        #endregion

        #region Private Methods
        /// <summary>
        /// Draws every date header through DrawHeader. For appearances other than Normal, it also
        /// draws a vertical separator at each header's right edge down toward the control's bottom,
        /// but only for edges strictly inside the visible header area. The owner row, when shown,
        /// gets the same treatment and takes over the separators.
        /// </summary>
        private void DrawHeaders(Graphics g)
        {
            if (this.dayColumns == 0)
                this.dayColumns = 1;

            if (this.dayColumns > this.schedule.DayColumns && this.schedule.DayColumns > 0)
                this.dayColumns = this.schedule.DayColumns;

            // Left limit of the header area. For example, TimeNavigatorAppointmentsWidth 60 with
            // client left 0 gives 55.
            int timeNavigatorRight = this.schedule.TimeNavigatorAppointmentsWidth - 5 - this.ClientRectangle.Left;
            int headersDisplayRight = this.ClientRectangle.Right;

            // Each navigator button takes rowHeight from its side. With rowHeight 20, a limit of
            // 55 and client right 400, separators are drawn only for edges between 75 and 380,
            // exclusive.
            if (this.hideScrollbars)
            {
                timeNavigatorRight += this.rowHeight;
                headersDisplayRight -= this.rowHeight;
            }

            VisualStyle allDayHighlight = this.schedule.GetVisualStyle(ScheduleArea.AllDayArea);

            Pen pen = null;
            // Border colour comes from the Office 2003 palette only when the all-day style is
            // Office2003 and headers are themed. Otherwise it is a dark shade of the all-day
            // visual colour.
            if (allDayHighlight == VisualStyle.Office2003 && this.schedule.HasVisualThemes(ThemedArea.Headers))
                pen = new Pen(Office2003Colors.GetPaletteBorderColor());
            else
                pen = new Pen(ControlPaint.DarkDark(this.schedule.GetVisualColor(allDayHighlight)));

            foreach (HeaderItem header in this.headers)
            {
                this.DrawHeader(g, header, false, header.Text, true);

                // When the owner row is shown, separators are drawn from the owner row instead, so
                // they start below it rather than below the date headers.
                if (!this.hasOwnersColumn || !this.schedule.ShowOwnersHeader)
                {
                    if (this.schedule.HeaderAppearance != Appearance.Normal)
                    {
                        if (header.Bounds.Right < headersDisplayRight && header.Bounds.Right > timeNavigatorRight)
                        {
                            // Office 2003 draws a dark line plus a light line one pixel to its
                            // right, each inset a few pixels from top and bottom. Other styles
                            // draw one line from just below the header to near the control's
                            // bottom.
                            if (allDayHighlight == VisualStyle.Office2003)
                            {
                                g.DrawLine(pen, header.Bounds.Right - 1, header.Bounds.Bottom + 3,
                                    header.Bounds.Right - 1, this.Bounds.Bottom-7);
                                g.DrawLine(SystemPens.ControlLightLight, header.Bounds.Right, header.Bounds.Bottom + 4,
                                    header.Bounds.Right, this.Bounds.Bottom - 6);
                            }
                            else
                            {
                                g.DrawLine(pen, header.Bounds.Right, header.Bounds.Bottom + 1,
                                    header.Bounds.Right, this.Bounds.Bottom - 2);
                            }
                        }
                    }
                }
            }

            // The owner row sits under the date row. Its separators start just below ownerTop,
            // which is two row heights under the client top.
            if (this.hasOwnersColumn && this.schedule.ShowOwnersHeader)
            {
                int headerTop = this.ClientRectangle.Top + this.rowHeight;
                int ownerTop = headerTop + this.rowHeight;

                // Recomputed without the navigator-button adjustment. Owner separators also use
                // the full client right edge as their right limit.
                timeNavigatorRight = this.schedule.TimeNavigatorAppointmentsWidth - 5 - this.ClientRectangle.Left;

                foreach (HeaderItem header1 in this.headerOwners)
                {
                    this.DrawHeader(g, header1, false, header1.Text, false);

                    if (this.schedule.HeaderAppearance != Appearance.Normal)
                    {
                        if (header1.Bounds.Right < this.ClientRectangle.Right && header1.Bounds.Right > timeNavigatorRight)
                        {
                            if (allDayHighlight == VisualStyle.Office2003)
                            {
                                g.DrawLine(pen, header1.Bounds.Right - 1, ownerTop + 3,
                                    header1.Bounds.Right - 1, this.Bounds.Bottom - 7);
                                g.DrawLine(SystemPens.ControlLightLight, header1.Bounds.Right, ownerTop + 4,
                                    header1.Bounds.Right, this.Bounds.Bottom - 6);
                            }
                            else
                            {
                                g.DrawLine(pen, header1.Bounds.Right, ownerTop + 1,
                                    header1.Bounds.Right, this.Bounds.Bottom - 2);
                            }
                        }
                    }
                }
            }
            pen.Dispose();
            pen = null;
        }

        /// <summary>
        /// Runs after each paint to drop the cached all-day brush and let the scroll bar style
        /// release its drawing resources.
        /// </summary>
        private void PaintCommands(Graphics g)
        {
            if (this.brush != null)
            {
                this.brush.Dispose();
                this.brush = null;
            }
            this.scrollBarStyle1.ReleaseResources();
        }
        #endregion

        #region Properties
        /// <summary>
        /// When true, navigator buttons are drawn inside the header and visible header widths
        /// shrink by rowHeight. A change sets reset and repaints.
        /// </summary>
        public bool HideScrollbars
        {
            get { return this.hideScrollbars; }
            set 
            { 
                if (this.hideScrollbars != value)
                {
                    this.hideScrollbars = value;
                    this.reset = true;
                    this.Invalidate();
                }
            }
        }        
        #endregion
        
        /// <summary>
        /// With an owners column there is one column per selected calendar per day. For example, 3
        /// calendars over 5 days gives 15 columns, which becomes 7 if schedule.DayColumns is 7.
        /// </summary>
        private void InitHeaders()
        {
            if (this.hasOwnersColumn)
                this.dayColumns = this.schedule.SelectedCalendars.Count * this.Days.Count;
            else
                this.dayColumns = this.Days.Count;

            if (this.dayColumns > this.schedule.DayColumns && this.schedule.DayColumns > 0)
                this.dayColumns = this.schedule.DayColumns;
        }

        /// <summary>
        /// Measures each header's long date string in the control font against the width actually
        /// visible. The first one that does not fit sets autoSize to false and ends the loop.
        /// Headers with no visible width are ignored.
        /// </summary>
        private void PaintHeaders(Graphics g)
        {
            this.autoSize = true;
            string startTime;
            int timeNavigatorRight = this.schedule.TimeNavigatorAppointmentsWidth - 5 - this.schedule.ClientRectangle.Left;

            int maxHeaderWidth = 0;
            int headerWidth;
            foreach (HeaderItem header in this.headers)
            {
                DateTime date = header.Date;
                date = date.Date;
                startTime = date.ToLongDateString();
                headerWidth = (int)g.MeasureString(startTime, this.Font, 0).Width;
                maxHeaderWidth = header.Bounds.Width;
                // A header cut by the time navigator counts only its part right of it. For
                // example, X 40 and right 140 with a limit of 55 leave 85, or 65 after removing a
                // 20-pixel button.
                if (header.Bounds.X < timeNavigatorRight)
                {
                    maxHeaderWidth = header.Bounds.Right - timeNavigatorRight;
                    if (this.hideScrollbars)
                        maxHeaderWidth -= this.rowHeight;
                }

                // A header cut by the right edge is measured from its X to the client right. This
                // result replaces the left-side one when both apply.
                if (header.Bounds.Right > this.ClientRectangle.Right)
                {
                    maxHeaderWidth = this.ClientRectangle.Right - header.Bounds.X;
                    if (this.hideScrollbars)
                        maxHeaderWidth -= this.rowHeight;
                }

                if (headerWidth >= maxHeaderWidth && maxHeaderWidth > 0)
                {
                    this.autoSize = false;
                    return;
                }
            }
        }        

        /// <summary>
        /// Order matters. The layout is refreshed first when reset is set, backgrounds are filled,
        /// header drawing is clipped to the area right of the time navigator, cached resources are
        /// released, and the clip is restored before appointment renderers are drawn and the
        /// overflow button is updated.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (this.schedule != null)
                this.schedule.OnAppPaintBefore(e.Graphics);

            if (reset)
                this.LayoutHeaders(e.Graphics);

            // Only the invalid part of the client area is filled with the schedule's back colour.
            Rectangle bounds = System.Drawing.Rectangle.Intersect(this.ClientRectangle, e.ClipRectangle);
            Brush brush = new SolidBrush(this.schedule.BackColor);
            e.Graphics.FillRectangle(brush, bounds);
            brush.Dispose();

            int timeNavigatorRight = this.schedule.TimeNavigatorAppointmentsWidth - this.schedule.ClientRectangle.Left - 5;

            // Header area spans from the time navigator's right edge to the client right edge over
            // the full control height.
            Rectangle headerBackgroundBounds = new Rectangle(timeNavigatorRight, 
                this.ClientRectangle.Top, this.ClientRectangle.Width - timeNavigatorRight, this.ClientRectangle.Height);

            #region TimeNavigator background painting.
            ScheduleFormatStyle timeNavigatorStyle = new ScheduleFormatStyle(this.schedule.TimeNavigatorFormatStyle);

            Rectangle timeNavigatorBounds = this.ClientRectangle;
            // The extra pixel makes the column cover the seam at timeNavigatorRight.
            timeNavigatorBounds.Width = timeNavigatorRight + 1;
            // The brush is built over this control's height plus the schedule's client height, and
            // only the part inside this control gets painted.
            timeNavigatorBounds.Height = this.ClientRectangle.Height + this.schedule.ClientRectangle.Height;

            if (!this.schedule.HasVisualThemes(ThemedArea.TimeNavigator))
            {
                brush = timeNavigatorStyle.GetBackgroundBrush(timeNavigatorBounds);
                if (brush != null)
                    e.Graphics.FillRectangle(brush, timeNavigatorBounds);
            }
            else
            {
                this.schedule.DrawVisualThemesElement(e.Graphics, timeNavigatorBounds);
            }
            #endregion

            #region All day area painting
            // All-day area starts below the date row, and also below the owner row when that row
            // is shown.
            headerBackgroundBounds.Y += this.rowHeight;
            headerBackgroundBounds.Height -= this.rowHeight;

            if (this.hasOwnersColumn && this.schedule.ShowOwnersHeader)
            {
                headerBackgroundBounds.Y += this.rowHeight;
                headerBackgroundBounds.Height -= this.rowHeight;
            }

            if (!this.schedule.HasVisualThemes(ThemedArea.AllDayArea))
            {
                ScheduleFormatStyle headerIndicatorsStyle = new ScheduleFormatStyle(this.schedule.AllDayAreaBackgroundStyle);
                // The brush is built one pixel wider on each side so the borders look the same as with the headers.
                Rectangle tempRectangle = headerBackgroundBounds;
                // Only the brush geometry is widened. The fill still uses the unwidened bounds.
                tempRectangle.Inflate(1, 0);

                brush = headerIndicatorsStyle.GetBackgroundBrush(tempRectangle);
                if (brush != null)
                {
                    e.Graphics.FillRectangle(brush, headerBackgroundBounds);
                }
                headerIndicatorsStyle.DisposeResources();
            }
            else
            {
                this.schedule.DrawAllDayAreaThemesElement(e.Graphics, headerBackgroundBounds);
            }
            #endregion

            // Undoes the row shifts so that the clip region below again covers the whole header
            // strip.
            headerBackgroundBounds.Y -= this.rowHeight;
            headerBackgroundBounds.Height += this.rowHeight;

            if (this.hasOwnersColumn && this.schedule.ShowOwnersHeader)
            {
                headerBackgroundBounds.Y -= this.rowHeight;
                headerBackgroundBounds.Height += this.rowHeight;
            }

            timeNavigatorStyle.DisposeResources();

            headerBackgroundBounds.X = timeNavigatorRight;
            // Clip keeps header text and separators from spilling into the time navigator column.
            Region reg = new Region(headerBackgroundBounds);
            Region oldClip = e.Graphics.Clip;
            e.Graphics.Clip = reg; 

            this.DrawHeaders(e.Graphics);
            
            if (this.hideScrollbars)
            {
                // Left button points backward (-1) and right forward (1), each drawn with its
                // current pressed and hot state.
                this.PaintCommand(e.Graphics, -1, this.leftHeaderNavigator, this.leftNavigatorRightArrow, this.hotHeaderNavigators1);
                this.PaintCommand(e.Graphics, 1, this.rightHeaderNavigator, this.rightNavigatorRightArrow, this.hotHeaderNavigators2);
            }

            this.PaintCommands(e.Graphics);
            reg.Dispose();
            reg = null;
            // The old clip is restored before renderers are drawn, so they are not limited to the
            // header area.
            e.Graphics.Clip = oldClip;

            foreach (AppointmentRenderer element in this.schedule.UsersControls)
            {
                // A renderer that reaches below the strip is hidden and its bounds are emptied,
                // which marks that the hidden-appointments button is needed.
                if (element.Bounds.Bottom > base.ClientRectangle.Bottom)
                {
                    element.Visible = false;
                    this.hasHiddenAppointments = true;
                    element.Bounds = Rectangle.Empty;
                }
                else
                {
                    Rectangle rectangle = Rectangle.Intersect(e.ClipRectangle, element.Bounds);
                    // Visible renderers are drawn only if they touch the invalid area and start
                    // right of the time navigator.
                    if (!rectangle.IsEmpty && element.Bounds.Left > timeNavigatorRight)
                    {
                        element.Draw(e.Graphics);
                    }
                }
            }

            if (this.hasHiddenAppointments)
            {
                if (this.prevAppDrawer == null)
                {
                    // Manual mode, so clicking calls schedule.Assistant with the first displayed
                    // day. Days must be non-empty here.
                    this.prevAppDrawer = new HiddenAppointmentsButton(this.schedule, this.Days[0], -1, HiddenAppointmentMode.Manual);
                    this.Controls.Add(this.prevAppDrawer);
                }
                // A 20×8 button sits 24 px from the right and 12 px from the bottom. For example,
                // a 400×60 client gives (376, 48, 20, 8).
                this.prevAppDrawer.Bounds = new Rectangle(base.ClientRectangle.Right - 24, base.ClientRectangle.Height - 12, 20, 8);
            }
            else if (this.prevAppDrawer != null)
            {
                this.prevAppDrawer.Dispose();
                this.prevAppDrawer = null;
            }
        }

        private void NavigatePreviousDays()
        {
            // Moving the schedule changes the displayed days, so the headers are relaid out on the
            // next paint.
            this.schedule.MovePrevious();
            this.reset = true;
        }

        private void NavigateNextDays()
        {
            this.schedule.MoveNext();
            this.reset = true;
        }

        #region Properties
        /// <summary>
        /// On a change, the button is repainted at once with the new pressed state. Pressing moves
        /// back one step immediately and starts the timer with the double-click delay. Releasing
        /// stops it.
        /// </summary>
        public bool LeftNavigatorRightArrow
        {
            get { return this.leftNavigatorRightArrow; }
            set
            {
                if (this.leftNavigatorRightArrow != value)
                {
                    this.leftNavigatorRightArrow = value;
                    this.PaintCommand(null, -1, this.leftHeaderNavigator, this.leftNavigatorRightArrow, this.hotHeaderNavigators1);
                    if (value)
                    {
                        this.NavigatePreviousDays();
                        this.timer.Interval = SystemInformation.DoubleClickTime;
                        this.timer.Start();
                    }
                    else
                    {
                        this.timer.Stop();
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the left navigator, the timer is started only if not already running and stopped
        /// only if running.
        /// </summary>
        public bool RightNavigatorRightArrow
        {
            get { return this.rightNavigatorRightArrow; }
            set
            {
                if (this.rightNavigatorRightArrow != value)
                {
                    this.rightNavigatorRightArrow = value;
                    this.PaintCommand(null, 1, this.rightHeaderNavigator, this.rightNavigatorRightArrow, this.hotHeaderNavigators2);
                    if ((!this.timer.Enabled) && value)
                    {
                        this.NavigateNextDays();
                        this.timer.Interval = SystemInformation.DoubleClickTime;
                        this.timer.Start();
                    }
                    else if (this.timer.Enabled && (!value))
                    {
                        this.timer.Stop();
                    }
                }
            }
        }

        /// <summary>
        /// Hover state change repaints only that navigator button, immediately, through a temporary
        /// Graphics.
        /// </summary>
        public bool HotHeaderNavigators1
        {
            get { return this.hotHeaderNavigators1; }
            set
            {
                if (this.hotHeaderNavigators1 != value)
                {
                    this.hotHeaderNavigators1 = value;
                    this.PaintCommand(null, -1, this.leftHeaderNavigator, 
                        this.leftNavigatorRightArrow, value);
                }
            }
        }

        public bool HotHeaderNavigators2
        {
            get { return this.hotHeaderNavigators2; }
            set
            {
                if (this.hotHeaderNavigators2 != value)
                {
                    this.hotHeaderNavigators2 = value;
                    this.PaintCommand(null, 1, this.rightHeaderNavigator, 
                        this.rightNavigatorRightArrow, this.hotHeaderNavigators2);
                }
            }
        }

        /// <summary>
        /// The old and new headers are redrawn immediately through CreateGraphics rather than by
        /// invalidating. Passing null just clears the current selection. Each header's own Active
        /// value is passed as parentActive.
        /// </summary>
        public void SetSelectedHeader(HeaderItem header)
        {
            if (header != this.highlightedHeader)
            {
                if (this.highlightedHeader != null)
                {
                    this.highlightedHeader.Selected = false;
                    this.DrawHeader(null, this.highlightedHeader, this.highlightedHeader.Active, 
                        this.highlightedHeader.Text, true);
                }
                this.highlightedHeader = header;
                if (header != null)
                {
                    this.highlightedHeader.Selected = true;
                    this.DrawHeader(null, this.highlightedHeader, this.highlightedHeader.Active, 
                        this.highlightedHeader.Text, true);
                }
            }
        }

        /// <summary>
        /// Draws one header with a width trimmed to what is visible. A null Graphics is replaced by
        /// one created for this control and disposed afterwards. For example, a header at X 40,
        /// width 100, with a limit of 55 and rowHeight 20, straddles the edge and is drawn at X 60
        /// with width 80.
        /// </summary>
        internal void DrawHeader(Graphics e, HeaderItem active, bool parentActive, 
            string headerText, bool dayView)
        {
            bool isDisposable = false;
            if (e == null)
            {
                e = base.CreateGraphics();
                isDisposable = true;
            }

            Rectangle headerBounds = active.Bounds;

            if (!active.Equals(this.leftHeaderNavigator) && !active.Equals(this.rightHeaderNavigator))
            {
                int timeNavigatorRight = this.schedule.TimeNavigatorAppointmentsWidth - 5 - this.schedule.ClientRectangle.Left;
                int maxHeaderWidth = active.Bounds.Width;
                // A header running past the client right edge is cut to end at that edge, and
                // shortened further by rowHeight when navigator buttons are shown.
                if (active.Bounds.Right > this.ClientRectangle.Right)
                {
                    maxHeaderWidth = this.ClientRectangle.Right - active.Bounds.X;
                    if (this.hideScrollbars)
                        maxHeaderWidth -= this.rowHeight;
                }

                if (headerBounds.X < timeNavigatorRight && headerBounds.Right > timeNavigatorRight)
                {
                    headerBounds.X += this.rowHeight;
                    maxHeaderWidth -= this.rowHeight;
                }

                headerBounds.Width = maxHeaderWidth;
            }

            this.schedule.DrawAppHeader(e, active, parentActive, headerText, true, headerBounds, dayView);

            if (isDisposable)
            {
                e.Dispose();
                e = null;
            }
        }

        #endregion

        #region Non Public Methods
        /// <summary>
        /// Returns the first header whose bounds contain the point. It returns null when headers is
        /// null or no header matches.
        /// </summary>
        internal HeaderItem GetHeaderFromPoint(Point point)
        {
            if (this.headers != null)
            {
                foreach (HeaderItem header in this.headers)
                {
                    if (header.Bounds.Contains(point))
                        return header;
                }
            }
            return null;
        }

        /// <summary>
        /// The left navigator is checked first. A hit sets its hot and pressed state and returns
        /// without touching the right navigator. Otherwise the left state is cleared and the right
        /// is checked the same way. Outside both, all four states are cleared and false is
        /// returned. Hot is set before pressed, so the repaint done by the pressed setter already
        /// shows the new hover state.
        /// </summary>
        private bool CheckHeaderNavigators(Point point, bool enabled, bool rightArrow)
        {
            if (this.leftHeaderNavigator.Contains(point))
            {
                this.HotHeaderNavigators1 = enabled;
                this.LeftNavigatorRightArrow = rightArrow;
                return true;
            }
            this.HotHeaderNavigators1 = false;
            this.LeftNavigatorRightArrow = false;
            if (this.rightHeaderNavigator.Contains(point))
            {
                this.HotHeaderNavigators2 = enabled;
                this.RightNavigatorRightArrow = rightArrow;
                return true;
            }
            this.HotHeaderNavigators2 = false;
            this.RightNavigatorRightArrow = false;
            return false;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            Point clickPoint = new Point(e.X, e.Y);

            // While the left button is held, moving onto a navigator presses it and moving off
            // releases it, which stops the repeat timer. In both cases hover selection of headers
            // is skipped.
            if (e.Button == MouseButtons.Left)
            {
                if (this.CheckHeaderNavigators(clickPoint, true, true))
                    return;
                base.OnMouseMove(e);
                return;
            }

            // With PopUp appearance and themed headers, the navigator check can run twice. The
            // setters do nothing when a value is unchanged, so the second call has no effect.
            if (this.schedule.HeaderAppearance == Appearance.PopUp)
            {
                this.CheckHeaderNavigators(clickPoint, true, false);
            }
            if (this.schedule.HasVisualThemes(ThemedArea.Headers))
            {
                this.CheckHeaderNavigators(clickPoint, true, false);
            }
            else if (this.schedule.HeaderAppearance == Appearance.PopUp)
            {
                HeaderItem header = this.GetHeaderFromPoint(clickPoint);
                this.SetSelectedHeader(header);
            }
            base.OnMouseMove(e);
        }

        /// <summary>
        /// Leaving the control releases both navigators, stops the timer, clears hover, and
        /// unselects the highlighted header.
        /// </summary>
        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            this.HotHeaderNavigators1 = false;
            this.HotHeaderNavigators2 = false;
            this.LeftNavigatorRightArrow = false;
            this.RightNavigatorRightArrow = false;
            this.SetSelectedHeader(null);
        }

        /// <summary>
        /// bounds only matters when the brush is first built. Later calls return the cached brush
        /// until PaintCommands disposes it.
        /// </summary>
        private Brush GetAllDayBackgroundBounds(Rectangle bounds)
        {
            if (this.brush == null)
            {
                ScheduleFormatStyle bkgrndBackgroundStyle = new ScheduleFormatStyle(this.schedule.AllDayAreaBackgroundStyle);
                this.brush = bkgrndBackgroundStyle.GetBackgroundBrush(bounds);
            }
            return this.brush;
        }

        /// <summary>
        /// Builds a new headers background brush on every call and keeps the latest one in brush2.
        /// </summary>
        private Brush GetHeadersBackgroundBounds(Rectangle bounds)
        {
            ScheduleFormatStyle headerBkgrndBackgroundStyle = new ScheduleFormatStyle(this.schedule.HeadersFormatStyle);
            this.brush2 = headerBkgrndBackgroundStyle.GetBackgroundBrush(bounds);
            return this.brush2;
        }

        /// <summary>
        /// Draws one navigator button, using a Graphics created and disposed here when none is
        /// passed. Without themes, the button's background brush is built over the header row from
        /// LeftDayPanel to the right edge, with the button's height, so its fill lines up with the
        /// header row. The text colour falls back to the schedule's ForeColor.
        /// </summary>
        private void PaintCommand(Graphics formGraphics, int direction, Rectangle drawBounds, bool pressed, bool enabled)
        {
            bool isDisposable = false;
            if (formGraphics == null)
            {
                formGraphics = base.CreateGraphics();
                isDisposable = true;
            }

            if (!this.schedule.HasVisualThemes(ThemedArea.Headers))
            {
                Color baseColor = Color.Empty;
                ScheduleFormatStyle headerStyle = new ScheduleFormatStyle(this.schedule.HeadersFormatStyle);

                Rectangle backgroundBounds = base.ClientRectangle;
                backgroundBounds.Width = backgroundBounds.Width - this.LeftDayPanel;
                backgroundBounds.X = this.LeftDayPanel;
                backgroundBounds.Height = drawBounds.Height;
                Brush brush = headerStyle.GetBackgroundBrush(backgroundBounds);
                baseColor = headerStyle.BackColor;
                Color foreColor = headerStyle.ForeColor;
                if (foreColor == Color.Empty)
                    foreColor = this.schedule.ForeColor;

                if (this.schedule.HeaderAppearance == Appearance.Normal)
                {
                    // Normal appearance grows the button by one pixel on each side, then trims it
                    // back where it meets the left panel or the right edge. For example,
                    // (100,0,20,20) becomes (99,-1,22,22).
                    drawBounds.Inflate(1, 1);
                    if (drawBounds.Left <= this.LeftDayPanel)
                    {
                        drawBounds.X += 1;
                        drawBounds.Width -= 1;
                    }
                    if (drawBounds.Right >= base.ClientRectangle.Right)
                    {
                        drawBounds.Width -= 1;
                    }
                }
                this.scrollBarStyle1.DrawHeaderButton(formGraphics, drawBounds, false, false, this.schedule.HeaderAppearance, 
                    baseColor, brush);
                this.scrollBarStyle1.DrawHeaderArrow(formGraphics, drawBounds, foreColor, direction, false, false, true, 
                    this.schedule.HeaderAppearance);
                headerStyle.DisposeResources();
            }
            else
            {
                bool flag = false;
                if (direction == -1)
                {
                    flag = true;
                }
                this.schedule.DrawVisualThemesElement(formGraphics, drawBounds);
            }

            if (isDisposable)
            {
                formGraphics.Dispose();
                formGraphics = null;
            }
        }

        /// <summary>
        /// OnPaint fills the invalid area itself, so the default background erase is skipped.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs pevent)
        {
        }

        /// <summary>
        /// A new size invalidates the header layout, so the control relays out and repaints on the
        /// next paint.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            this.reset = true;
            this.Invalidate();
        }
        #endregion
    }
}
