using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The rest of the Calendar that its files call and do not hold: the constructor, the layout
	/// of the month shapes and of the Today and None buttons under them, and the members the
	/// CalendarCombo reaches it through.
	/// </summary>
	public partial class Calendar
	{
		string todayButtonText;
		string nullButtonText;
		bool nullable;
		bool themed;
		int footerHeight;

		internal Calendar(CalendarCombo owner)
		{
			this.owner = owner;
			InitializeCalendarComponent();
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer | ControlStyles.ResizeRedraw, true);

			this.blendColor = SystemColors.Window;
			this.headerAppearance = ButtonAppearance.Light3D;
			this.visualStyle = VisualStyle.Default;
			this.weekRule = System.Globalization.CalendarWeekRule.FirstDay;
			this.scrollButtonShape = new Rectangle[2];
			this.dropDownBorderStyle = BorderStyle.Flat;
			this.columns = 1;
			this.rows = 1;
			this.daysOfTheWeek = new string[7];
			this.firstDayOfWeek = CalendarDayOfWeek.Default;
			this.dayOfWeekAbbreviation = DayOfWeekAbbreviation.UseFirstLetter;
			this.scrollChange = 1;
			this.boldedDates = new DateTime[0];
			this.annuallyBoldedDates = new DateTime[0];
			this.todayRectangleFrameColor = Color.DarkRed;
			this.showTodayRect = true;
			this.maxDate = DateTime.MaxValue.Date.AddYears(-1);
			this.minDate = DateTime.MinValue.AddMonths(1);
			this._selDate = DateTime.Today;
			this.natFirstMonth = new DateTime(_selDate.Year, _selDate.Month, 1);

			this.selectedFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.Selected);
			this.trailingFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.Trailing);
			this.monthFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.None);
			this.headerFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.Header);
			this.dayHeadersFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.None);
			this.monthBackgroundStyle = new CalendarBackgroundStyle(this, PredefinedStyle.None);

			this.todayButtonShape = new FooterButton();
			this.nullButtonShape = new FooterButton();
			this.todayButtonText = "Today";
			this.nullButtonText = "None";
			this.todayButtonCaption = todayButtonText;
			this.nullButtonCaption = nullButtonText;
			this.goTodayFooter = true;

			this.dropDownControl = CreateDefaultDropDownControl();
			this.dropDownControl.calendar = this;
			this.dropDownControl.MinDate = this.minDate;
			this.dropDownControl.MaxDate = this.maxDate;

			this.subShapesFont = new Font(this.Font, FontStyle.Bold);
			SetDaysOfTheWeek();
			PopulateVisualStylesProperties();
			ComputeSize();
			ComputeCalendarRectangle();
			ComputeShapes(true);
			ResolveShapes(true);
		}

		/// <summary>The month list dropped from a header.</summary>
		internal MonthSelector ChildDropDown
		{
			get { return this.dropDownControl; }
		}

		/// <summary>
		/// The space around each month: room for the scroll arrows at the sides of the header.
		/// </summary>
		internal void ComputeSize()
		{
			this.gap = this.showHeader ? new Size(12, 8) : new Size(8, 6);
		}

		/// <summary>
		/// Sizes the control to hold the given grid of months, plus the row of the Today and None
		/// buttons when either is shown.
		/// </summary>
		internal void ComputeDroppedControlSize(int columns, int rows)
		{
			this.columns = Math.Max(columns, 1);
			this.rows = Math.Max(rows, 1);
			if (this.ownerShape == null)
				return;
			Size month = this.ownerShape.Bounds.Size;
			this.footerHeight = (this.goTodayFooter || this.goNullFooter) ? this.headerHeight + this.gap.Height : 0;
			Size size = new Size(month.Width * this.columns + 2, month.Height * this.rows + this.footerHeight + 2);
			if (base.Size != size)
				base.Size = size;
		}

		/// <summary>
		/// Builds the grid of month shapes (again when recreate is set or the grid changed), lays
		/// every month out in its cell, and places the scroll arrows and the Today and None buttons.
		/// </summary>
		internal void ComputeShapes(bool recreate)
		{
			if (this.ownerShape == null)
				return;
			bool created = false;
			if (recreate || this.headersShape == null || this.headersShape.GetLength(0) != this.rows || this.headersShape.GetLength(1) != this.columns)
			{
				this.headersShape = new MonthLayout[this.rows, this.columns];
				for (int row = 0; row < this.rows; row++)
					for (int column = 0; column < this.columns; column++)
						this.headersShape[row, column] = new MonthLayout();
				created = true;
			}

			Size month = this.ownerShape.Bounds.Size;
			Size header = new Size(this.shapesWidth * 2 + this.weekNumbersWidth * 7, this.headerHeight);
			for (int row = 0; row < this.rows; row++)
			{
				for (int column = 0; column < this.columns; column++)
				{
					MonthLayout shape = this.headersShape[row, column];
					Point location = new Point(1 + this.gap.Width / 2 + column * month.Width, 1 + this.gap.Height / 2 + row * month.Height);
					shape.Index = row * this.columns + column;
					shape.SetShapeBounds(new Rectangle(location, header));
					shape.SetBounds(this.weekNumbersWidth, this.weekDaysHeight, this.shapesWidth, location, this.gap);
					shape.SetShapeBounds(new Rectangle(location, header));
				}
			}

			Rectangle first = this.headersShape[0, 0].Bounds;
			Rectangle last = this.headersShape[0, this.columns - 1].Bounds;
			this.scrollButtonShape[0] = new Rectangle(first.Left, first.Top, 12, first.Height);
			this.scrollButtonShape[1] = new Rectangle(last.Right - 12, last.Top, 12, last.Height);

			// The Today and None buttons share the row under the months, Today on the left.
			int top = 1 + month.Height * this.rows;
			int width = Math.Max(month.Width * this.columns / 2 - this.gap.Width, 0);
			int height = Math.Max(this.footerHeight - this.gap.Height, 0);
			this.todayButtonShape.bounds = this.goTodayFooter ? new Rectangle(1 + this.gap.Width / 2, top, width, height) : Rectangle.Empty;
			this.nullButtonShape.bounds = this.goNullFooter ? new Rectangle(1 + this.gap.Width / 2 + month.Width * this.columns / 2, top, width, height) : Rectangle.Empty;

			if (created)
				ResolveShapes(false);
		}

		/// <summary>Lays the months out again and reapplies their dates.</summary>
		internal void RefreshItems(bool propagateAllChanges)
		{
			ComputeShapes(false);
			ResolveShapes(propagateAllChanges);
			Invalidate();
		}

		/// <summary>Clears the hover and pressed states left from an earlier drop-down.</summary>
		internal void ClearSelected()
		{
			SetMouseOverShape(null);
			SetPressedButton(null);
			SetMouseOverFooterButton(null);
			SetPressedFooterButton(null);
		}

		/// <summary>
		/// True while the calendar holds no date: set when it is dropped for a null value and by the
		/// None button, cleared when a date is selected.
		/// </summary>
		internal bool IsNullSelected()
		{
			return this.nullSelected;
		}

		internal void SetNullSelected(bool value)
		{
			this.nullSelected = value;
			Invalidate();
		}

		internal void SetNullable(bool value)
		{
			this.nullable = value;
		}

		internal void SetThemed(bool value)
		{
			if (this.themed != value)
			{
				this.themed = value;
				SetCSPropertyShowArrowButton(value);
			}
		}

		internal void RefreshSystemColors()
		{
			PopulateVisualStylesProperties();
			GetGlobalControlStyle().ResetSystemColors();
			Invalidate();
		}

		/// <summary>Keys typed in the combo while the calendar is dropped.</summary>
		internal bool ProcessDropDownKey(Keys keyData)
		{
			if (!this.droppedDownControl)
				return false;
			return CallProcessDialogKey(keyData);
		}

		internal string GetTodayButtonText()
		{
			return this.todayButtonText;
		}

		internal void SetTodayButtonText(string value)
		{
			this.todayButtonText = value;
			SetTodayButtonCaption(value);
			Invalidate();
		}

		internal string GetNullButtonText()
		{
			return this.nullButtonText;
		}

		internal void SetNullButtonText(string value)
		{
			this.nullButtonText = value;
			SetNullButtonCaption(value);
			Invalidate();
		}

		internal bool GetShowTodayButton()
		{
			return this.goTodayFooter;
		}

		internal void SetShowTodayButton(bool value)
		{
			if (this.goTodayFooter != value)
			{
				this.goTodayFooter = value;
				ComputeDroppedControlSize(this.columns, this.rows);
				ComputeShapes(false);
				Invalidate();
			}
		}

		internal bool GetShowNullButton()
		{
			return this.goNullFooter;
		}

		internal void SetShowNullButton(bool value)
		{
			if (this.goNullFooter != value)
			{
				this.goNullFooter = value;
				ComputeDroppedControlSize(this.columns, this.rows);
				ComputeShapes(false);
				Invalidate();
			}
		}
	}
}
