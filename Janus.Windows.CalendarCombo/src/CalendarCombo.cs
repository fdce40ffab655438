/*
 * Implements a date-time combo control that shows its date either as a row of separately editable
 * parts (masked style) or in an embedded text box (free style), with an optional check box,
 * up-down buttons and a drop-down calendar. BuildElements splits the display format into parts,
 * OnPaint lays them out and draws them with the buttons, and keyboard, mouse, wheel and timer
 * input change the selected part, which is committed into the stored date through
 * SetCurrentElement and the Value setter. currentValue holds the date and isNullDate a separate
 * null flag, so a null control still keeps its last date, and BindableValue maps that pair to and
 * from data-bound objects. In free style, ParseText reconciles the text with the stored date;
 * Value's getter, Enter, EndEdit and leaving the text box all call it. The calendar is created
 * once in the constructor and holds the MinDate and MaxDate limits.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Reflection;
using System.Globalization;
using System.Collections;
using System.Security;
using System.Security.Permissions;
using System.Drawing.Design;

namespace Janus.Windows.CalendarCombo
{
	[DefaultEvent("ValueChanged")]
	[LicenseProvider(typeof (CalendarLicenseProvider))]
	public partial class CalendarCombo:Control,IControlStyleOwner,IDropDownOwner
	{
		private Calendar calendar;
		private ComboButton dropDownButton;
		private ComboButton upButton;
		private ComboButton downButton;
		/// <summary>
		/// Drawn only when ShowCheckBox is true; while it is unchecked no date part can be selected
		/// and the text is painted in GrayText.
		/// </summary>
		private ComboButton checkBoxButton;
		private ControlStyle buttonsStyle;
		/// <summary>
		/// Drives auto-repeat while an up or down button is held: StepValue starts it at 300 ms,
		/// each tick steps again and shortens it to 150 ms, and OnButtonPressed stops it when the
		/// pressed button is cleared.
		/// </summary>
		private Timer repeatTimer;
		private CalendarLicenseProvider.CalendarLicenseClass license;
		/// <summary>
		/// The date itself; it keeps its last value while isNullDate is true, so clearing the null
		/// flag restores that date unless a new one is assigned.
		/// </summary>
		private DateTime currentValue;
		/// <summary>
		/// The display-format parts built by BuildElements, in format order; separators and literal
		/// text are parts too, and IsEditable tells which ones can be selected.
		/// </summary>
		private DateElement[] elements;
		private ControlStyle controlStyle;
		/// <summary>
		/// Inset used when hit-testing clicks in OnMouseDown and passed to the button painters as a
		/// has-border flag (borderWidth&gt;0).
		/// </summary>
		internal int borderWidth;
		/// <summary>
		/// Lets the Value setter apply a value equal to currentValue when the free-style text box
		/// holds non-empty text.
		/// </summary>
		private bool textDirty = false;
		/// <summary>
		/// Token passed to LicenseManager.LockContext and UnlockContext so the swapped license
		/// context can be restored by the same owner.
		/// </summary>
		private static readonly object licenseLock=new object();

		internal CalendarLicenseProvider.LicenseDetails GetLicenseDetails()
		{
			return license.GetDetails();
		}

		public static string GetCalendarComboVersion()
		{
			// Returns the version of the assembly that contains CalendarCombo, formatted by
			// Version.ToString.
			System.Version ver=typeof(CalendarCombo).Assembly.GetName().Version;
			return ver.ToString();
		}
		#region Constructor

		public CalendarCombo()
		{
			// Validation comes first, so a license failure thrown by LicenseManager.Validate stops
			// construction before the calendar, timer or child controls exist.
			ValidateLicense();
			calendar = CreateCalendar();
			// The drop-down button follows the calendar's Enabled state through
			// SetDropDownEnabled.
			calendar.EnabledChanged += OnCalendarEnabledChanged;
			repeatTimer = new Timer();
			repeatTimer.Enabled = false;
			repeatTimer.Interval = 150;
			repeatTimer.Tick += OnRepeatTimerTick;
			// downButton and dropDownButton get the argument 1 and upButton gets -1, the same
			// numbers DrawArrow receives for those buttons' arrows.
			downButton = new ComboButton(this,1);
			upButton = new ComboButton(this,-1);
			checkBoxButton = new ComboButton(this,0);
			dropDownButton = new ComboButton(this,1);
			currentValue = DateTime.Today;
			// Set UserControl styles
			SetStyle(ControlStyles.UserPaint,true);
			SetStyle(ControlStyles.DoubleBuffer,true);
			SetStyle(ControlStyles.AllPaintingInWmPaint,true);
			SetStyle(ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.Selectable, true);
			SetStyle(ControlStyles.UserMouse, true);
			// Runs before the styles are created; at this point it only splits the format string
			// into parts, since no text box exists yet in the default masked style.
			BuildElements();

			controlStyle = new ControlStyle(this);
			buttonsStyle = new ControlStyle(this);
			// The calendar shares this ButtonsStyle instance, so style edits through ButtonsStyle
			// also reach the drop-down.
			calendar.SetControlStyle(buttonsStyle);
			BackColor = SystemColors.Window;
			// Assigning Size raises OnResize, which marks the layout dirty for the first paint.
			Size = new Size(200,20);
		}
		
		/// <summary>
		/// Redeclared so that the designer default below is SystemColors.Window rather than the
		/// base control's default.
		/// </summary>
		new public Color BackColor
		{
			get
			{
				return base.BackColor;
			}

			set
			{
				base.BackColor=value;
			}
		}

		public  bool ShouldSerializeBackColor()
		{
			// The designer persists BackColor only when it differs from SystemColors.Window,
			// matching ResetBackColor.
			return!BackColor.Equals(SystemColors.Window);
		}

		public  void ResetBackColor()
		{
			BackColor=SystemColors.Window;
		}
		#endregion

		#region Inicialization

		private void ValidateLicense()
		{
			// At run time the license is checked against a SavedLicenseContext; at design time the
			// current context is used as is.
			if (LicenseManager.CurrentContext.UsageMode==LicenseUsageMode.Runtime)
			{
				// The LicenseManager type object serves as a process-wide lock so two controls
				// created at once do not swap CurrentContext over each other.
				lock (typeof (LicenseManager))
				{
					LicenseContext current=LicenseManager.CurrentContext;
					try
					{
						// The previous context is restored in the finally block even when Validate
						// throws, so a failed check leaves the global LicenseManager state
						// unchanged.
						LicenseManager.CurrentContext = new SavedLicenseContext();
						LicenseManager.LockContext(licenseLock);
						license = (CalendarLicenseProvider.CalendarLicenseClass)LicenseManager.Validate(typeof (CalendarCombo),this);
					}
					
					finally
					{
						LicenseManager.UnlockContext(licenseLock);
						LicenseManager.CurrentContext = current;
					}
				}
			}
			else
			{
				license = (CalendarLicenseProvider.CalendarLicenseClass)LicenseManager.Validate(typeof (CalendarCombo),this);
			}
		}
		#endregion Inicialization

		#region Resource Management
		protected override void Dispose(bool disposing)
		{
			// Release licence
			if(disposing && license != null)
				license.Dispose();
		
			// Release Unmanaged resources
			base.Dispose(disposing);
		}
		#endregion
        
		#region Calendar Drop-Down Grid
		
		private Calendar CreateCalendar()
		{
			SecurityPermission securityPermission=new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			// The UnmanagedCode assertion covers only the calendar's construction and is reverted
			// in finally even if construction throws.
			securityPermission.Assert();
			try
			{
				return CreateCalendarCore();
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		private Calendar CreateCalendarCore()
		{
			return new ComboCalendar(this);
		}

		private void OnCalendarEnabledChanged(object sender, EventArgs e)
		{
			// Keeps the combo's drop-down button enabled state in step with the calendar, so
			// disabling the calendar greys the button and IsDropDownEnabled then blocks opening
			// it.
			this.SetDropDownEnabled(calendar.Enabled);
		}
		#endregion Calendar Drop-Down Grid

		#region Up-Down & Wheel Management
		private void OnRepeatTimerTick(object sender, EventArgs e)
		{
			// Steps only while the held button is still pressed (OnMouseMove clears Pressed when
			// the pointer leaves the button) and a date part is selected; otherwise the tick does
			// nothing and the timer keeps running until release.
			if(pressedButton!=null && pressedButton.Pressed && currentElement!=null)
			{
				if(pressedButton==upButton)
				{
					// Increment and Decrement receive MaxDate or MinDate as the limit, and the
					// Value setter also clamps the result.
					Value=currentElement.Increment(currentValue,increments, MaxDate);
				}
				else
				{
					Value=currentElement.Decrement(currentValue, increments , MinDate);
				}
				repeatTimer.Interval = 150 ;
				InvalidateLayout();
				return;
			}
			return;
		}
		#endregion Up-Down & Wheel Management

		#region DataBinding

		object nullValue = null;
		[DefaultValue(null), Browsable(false)]
		public object NullValue
		{
			get{return nullValue;}
			set
			{
				// The comparison is by reference on object, so assigning a different boxed
				// instance of an equal value still runs UpdateNullBinding.
				if(nullValue != value)
				{
					nullValue=value;
					UpdateNullBinding();
				}
			}
		}

		/// <summary>
		/// Only acts when the date is already null: it re-routes the new null representation
		/// (NullValue, or DBNull when none is set) through BindableValue so boundValue records it;
		/// IsNullDate is already true, so no event fires.
		/// </summary>
		private void UpdateNullBinding()
		{
			if(IsNullDate && nullValue != null)
			{
				BindableValue=nullValue;
			}
			else if(IsNullDate)
			{
				BindableValue=DBNull.Value;
			}
		}
		 
		object boundValue = null;

		[
		Browsable( false ),
		DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ),
		Bindable( true ),
		Description( "Represents a date, or null (Nothing in Visual Basic), associated with the control."),
		]
		public object BindableValue
		{
			// A null date reads back as NullValue when one is set and as DBNull otherwise; a
			// non-null date goes through Value, which parses pending text first.
			get
			{
				if(isNullDate)
				{
					if(nullValue != null)
					{
						return nullValue;
					}
					else
					{
						return DBNull.Value;
					}
				}
				else
				{
					return Value;
				}
			}

			set
			{
				boundValue=value;
				// Any value that PaintHelper.Compare reports equal to NullValue counts as null, so
				// a NullValue of a given date makes that date unassignable as a real value.
				if(value==null || value==DBNull.Value || PaintHelper.Compare(value, nullValue, null, Application.CurrentCulture)==0)
				{
					// Null value
					IsNullDate=true;
				}
				else if(value is DateTime)
				{
					// A DateTime is applied only when it differs from Value or the control is
					// null; it goes straight to SetValueCore, so unlike the Value setter it is not
					// clamped to MinDate and MaxDate.
					if((DateTime)value!=Value || IsNullDate)
					{
						// The field is cleared directly instead of through IsNullDate so only
						// SetValueCore raises the change events, once.
						isNullDate = false; 
						SetValueCore((DateTime)value);
					}
				}
				else if(value is string)
				{
					// Parse the value to a System.DateTime
					try
					{
						if(((string)value).Length == 0)
						{
							IsNullDate=true;
						}
						else
						{
							System.DateTime date = System.DateTime.Parse((string)value);
							// A parsed string goes through the Value setter, so it is clamped; for
							// example text one day before MinDate stores MinDate.
							Value = date;
						}
					}
					catch
					{
						// Any parse or assignment failure inside the try, including one thrown by
						// the Value setter, surfaces as a plain ArgumentException.
						throw new ArgumentException();
					}
				}
				else
				{
					try
					{
						// Other types are converted by ToString and then handled like a string, so
						// an empty ToString result also means null.
						string val = value.ToString();
						if(val.Length == 0)
						{
							IsNullDate=true;
						}
						else
						{
							System.DateTime date = System.DateTime.Parse(val);
							Value = date;
						}
					}
					catch
					{
						throw new ArgumentException();
					}
				}
			}
		}
		#endregion DataBinding

		#region IsNullDate

		private bool isNullDate = false;

		[
		Description( "Indicates whether the Value property is null."),
		DefaultValue(false)
		]
		public bool IsNullDate
		{
			get{return isNullDate;}

			set
			{
				// Changing the flag keeps currentValue untouched; only the text, the painting and
				// the notifications change.
				if(isNullDate != value)
				{
					isNullDate = value;
					UpdateTextBoxText();

					// Draw
					Invalidate();

					// Event notification
					OnBindableValueChanged(EventArgs.Empty);
					// The displayed text changes in masked mode.
					if(this.EditStyle == EditStyle.Masked)
						OnTextChanged(EventArgs.Empty);
				}
			}
		}

		private void UpdateTextBoxText()
		{
			// Only the free style owns a text box to refresh; masked style paints its parts from
			// currentValue directly.
			if(editStyle == EditStyle.Free && textBox != null && !textBox.IsDisposed)
			{
				if(isNullDate == true)
				{
					textBox.Text = "";
				}
				else
				{
					// Uses the same format string and culture that ParseText tries first, so a
					// refreshed text parses back by the exact path.
					textBox.Text = currentValue.ToString(GetFormatString(),Application.CurrentCulture);
				}
			}
		}

		#endregion IsNullDate

		#region Value

		public void EndEdit()
		{
			// Commits free-style text; in masked style, deselecting the current part commits its
			// typed input through SetCurrentElement.
			ParseText();
			if(this.EditStyle == EditStyle.Masked)
			{
				SetCurrentElement(null);
				return;
			}
		}

		[
		Description( "The date-time value assigned to the control."),
		Bindable( true ),
		TypeConverter(typeof(System.ComponentModel.DateTimeConverter)),
		Editor(typeof(Design.DateTimeEditor),typeof(UITypeEditor))
		]
		public DateTime Value
		{
			get
			{
				// The getter has side effects: it first syncs pending free-style text into the
				// value, which can raise change events.
				ParseText();
				if(this.EditStyle == EditStyle.Masked && currentElement != null)
				{
					// In masked style, digits typed into the selected part are folded into
					// currentValue, and the part is deselected and reselected around SetDate so it
					// keeps showing the updated date.
					currentValue = currentElement.ApplyInput(currentValue);
					currentElement.Selected = false;
					currentElement.SetDate(currentValue);
					currentElement.Selected = true;
				}
				// A null control reports NullValue only when NullValue is itself a DateTime;
				// otherwise it returns the last stored date even while null.
				if (IsNullDate && nullValue != null && nullValue is System.DateTime)
				{
					return (System.DateTime)nullValue;
				}
				return currentValue;
			}

			set
			{
				// Assigning a value equal to NullValue makes the control null instead of storing
				// it; ValueChanged fires then only when NullValue is a DateTime, because only then
				// does the getter's result change.
				if (PaintHelper.Compare(value,nullValue,null,Application.CurrentCulture)==0)
				{
					IsNullDate=true;
					if (nullValue is System.DateTime)
					{
						OnValueChanged(EventArgs.Empty);
					}
					return;
				}
				// Clamping runs before the change test, so assigning a date beyond the limits when
				// the value already sits at that limit raises no event.
				if(value < MinDate)
					value = MinDate;
				if(value > MaxDate)
					value = MaxDate;
				// A null date takes the value even when it equals the date it held before it was made null.
				if(value != currentValue || isNullDate || (textDirty && textBox!=null && textBox.Text!=""))
				{
					if (isNullDate)
					{
						isNullDate = false;
					}
					textDirty=false;
					SetValueCore(value);
				}
			}
		}

		/// <summary>
		/// Stores the date and updates the display and events without clamping or null checks;
		/// callers have done those.
		/// </summary>
		private void SetValueCore(DateTime value)
		{
			// Update
			currentValue = value;
			if(this.EditStyle == EditStyle.Masked)
			{
				// force date recalculation to its corresponding element
				DateElement jelem = currentElement;
				// Deselecting and reselecting the same part makes SetCurrentElement call SetDate
				// with the new currentValue; the deselect step first reassigns Value with the
				// part's applied input, which stops when that equals the stored value.
				SetCurrentElement(null);
				SetCurrentElement(jelem);
				InvalidateLayout();
				// The value of the text property also changes.
				OnTextChanged(EventArgs.Empty);
			}
			else
			{
				UpdateTextBoxText();
			}
			// Representation
			this.Invalidate();
			
			// Event firing
			OnValueChanged(EventArgs.Empty);
			// ValueChanged fires before BindableValueChanged on every stored change.
			OnBindableValueChanged(EventArgs.Empty);
		}

		/// <summary>
		/// Works on local copies of the date and null flag; in masked style no text box exists, so
		/// the copies are just the current state, and the Parse event still runs and can override
		/// them.
		/// </summary>
		private void ParseText()
		{
			bool isNullDate=this.isNullDate;
			DateTime oldValue=currentValue;
			if(textBox!=null && !textBox.IsDisposed && this.EditStyle == EditStyle.Free)
			{
				if(textBox.Text=="")
				{
					isNullDate=true;
				}
				else
				{
					try
					{
						try
						{
							// The exact display format is tried first; the lenient culture parse
							// is the fallback, so for a short-date format of M/d/yyyy the text
							// 3/4/2021 matches exactly, while free forms still parse by the
							// fallback.
							oldValue=System.DateTime.ParseExact(textBox.Text,GetFormatString(),System.Windows.Forms.Application.CurrentCulture.DateTimeFormat);
							isNullDate=false;
						}
						catch
						{
							oldValue=System.DateTime.Parse(textBox.Text, System.Windows.Forms.Application.CurrentCulture.DateTimeFormat);
							isNullDate=false;
						}
					}
					catch
					{
						// Text that fails both parses turns the control null rather than throwing.
						isNullDate=true;
						textDirty=false;
					}
				}
			}
			ParseEventArgs e=new ParseEventArgs(Text,oldValue,isNullDate);
			// Handlers may replace the parsed value or null flag in the event arguments before
			// they are applied.
			OnParse(e);
			if(e.IsNullDate)
			{
				// Becoming null here sets the field directly, so only BindableValueChanged fires;
				// the date, the text and the painting are not refreshed by this path.
				if(!this.isNullDate)
				{
					this.isNullDate=true;
					OnBindableValueChanged(EventArgs.Empty);
				}
			}
			else
			{
				if(e.Value!=currentValue)
				{
					// A different date goes through the Value setter, which clamps it, clears the
					// null flag and raises both change events.
					Value=e.Value;
					this.isNullDate=false;
				}
				else
				{
					// Same date but previously null: only the flag flips, and only
					// BindableValueChanged fires because the date itself did not change.
					if(this.isNullDate)
					{
						this.isNullDate=false;
						OnBindableValueChanged(EventArgs.Empty);
					}
				}
			}
		}
		
		public  void ResetValue()
		{
			// Sets the field only; no event, repaint or null-flag change follows.
			currentValue=DateTime.Today;
		}

		public  bool  ShouldSerializeValue()
		{
			// A null date is never persisted by the designer, and a non-null one only when it is
			// not today's date.
			if(IsNullDate)
			{
				return false;
			}
			else
			{
				return!currentValue.Equals(DateTime.Today);
			}
		}
		#endregion Value

		#region Appearance

		string customFormat="";
		/// <summary>
		/// The format of the date displayed in the control.
		/// </summary>
		[
		Description("The custom date-time format string."),
		DefaultValue(""),
		Localizable(true)
		]
		public string CustomFormat
		{
			get {return customFormat;}
			set
			{
				if(customFormat!=value)
				{
					customFormat=value;
					// The parts are rebuilt, but the format string is used only while DateFormat
					// is Custom.
					BuildElements();
				}
			}
		}

		DateFormat dateFormat = DateFormat.Short;

		[
		Description( "The format of the date and time displayed in the control."),
		DefaultValue(Janus.Windows.CalendarCombo.DateFormat.Short)
		]
		public DateFormat DateFormat
		{
			get
			{
				return dateFormat;
			}

			set
			{
				// Undefined numeric enum values are rejected before any state changes.
				if(!(Enum.IsDefined(typeof (DateFormat),value)))
				{throw new InvalidEnumArgumentException();}
				if(dateFormat!=value)
				{
					dateFormat=value;
					InvalidateLayout();
					BuildElements();
				}
			}

		}

		/// <summary>
		/// Returns the pattern used to display, parse and split the date; with Custom and an empty
		/// CustomFormat, or an unlisted value, it returns an empty string and BuildElements then
		/// yields no parts.
		/// </summary>
		private string GetFormatString()
		{
			switch(dateFormat)
			{
				case DateFormat.Custom:
					return customFormat;
				case DateFormat.DateTime:
					// The DateTime choice joins the culture's short date and long time patterns
					// with a space, for example M/d/yyyy h:mm:ss tt in en-US.
					return DateTimeFormatInfo.CurrentInfo.ShortDatePattern + " " + DateTimeFormatInfo.CurrentInfo.LongTimePattern;

				case DateFormat.Long:
					return DateTimeFormatInfo.CurrentInfo.LongDatePattern;

				case DateFormat.Short:
					return DateTimeFormatInfo.CurrentInfo.ShortDatePattern;

				case DateFormat.Time:
					return DateTimeFormatInfo.CurrentInfo.LongTimePattern;

				default:
					return "";
			}
		}

		#region BackGround Image
		[
		Browsable(false),
		EditorBrowsable(EditorBrowsableState.Never)
		]
		new public Image BackgroundImage
		{
			get {return base.BackgroundImage;}
			set {base.BackgroundImage=value;}
		}
		#endregion BackGround Image
		#endregion Appearance

		#region Paint Management
		private int GetBorderWidth()
		{
			// The width is 0 when the effective border style is None and 2 for every other style.
			if(GetEffectiveBorderStyle() == BorderStyle.None)
			{
				return 0;
			}
			else
			{
				return 2;
			}
		}

		protected override void OnForeColorChanged(EventArgs e)
		{
			base.OnForeColorChanged(e);
			if(this.textBox!=null)
				this.textBox.ForeColor=this.ForeColor;
		}
		protected override void OnResize(EventArgs e)
		{
			base.OnResize (e);
			// Element and button bounds depend on the size, so the next paint lays them out again.
			InvalidateLayout();
		}

		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
			InvalidateLayout();
		}

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			InvalidateLayout();
			// Rebuilding the parts also marks the layout dirty, since measured widths change with
			// the font.
			BuildElements();
		}

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			if(textBox!=null)
			{
				if(!Enabled)
				{
					// A disabled text box gets the Control color, matching the Control fill
					// OnPaint uses for the disabled control.
					this.textBox.BackColor=SystemColors.Control;
				}
				else
				{
					this.textBox.BackColor=this.BackColor;
				}
			}
		}

		protected override void OnBackColorChanged(EventArgs e)
		{
			// controlStyle is updated before the base notification so handlers see the new color
			// in the border style.
			this.controlStyle.ControlColor=this.BackColor;
			if(textBox!=null)
				this.textBox.BackColor=this.BackColor;
			base.OnBackColorChanged(e);
		}
		#endregion Paint Management

		#region Button Designer & Style Management

		private bool useThemes = false;

		/// <summary>
		/// useThemes is recomputed from the Office 2003 painter at the start of every paint, so it
		/// reflects the last paint pass.
		/// </summary>
		private bool GetUseThemes()
		{
			return useThemes;
		}

		private void SetUseThemes(bool value)
		{
			if(useThemes!=value)
			{
				useThemes=value;
				InvalidateLayout();
				Invalidate();
			}
		}
		
		private bool dropDownEnabled=true;
		internal bool IsDropDownEnabled()
		{
			// The drop-down opens only when both the control and the calendar-driven flag are
			// enabled.
			return Enabled && dropDownEnabled;
		}
		internal void SetDropDownEnabled(bool value)
		{
			if(dropDownEnabled!=value)
			{
				dropDownEnabled=value;
				Invalidate();
			}
		}

		
		Office2003Painter officeColors=null;
		/// <summary>
		/// Created on demand and released at the end of each paint, so a fresh palette is built per
		/// paint pass.
		/// </summary>
		Office2003Painter GetOfficeColors()
		{
			if(officeColors==null)
			{
				officeColors=new Office2003Painter(Color.Empty);
			}
			return officeColors;
		}

		private void DrawArrow(System.Drawing.Graphics grfx,Rectangle rect,int mode)
		{
			Pen cPen=null;
			if(Enabled)
				cPen=new Pen(ForeColor);
			else
				cPen=new Pen(SystemColors.GrayText);
			// The pen color follows the enabled state: ForeColor when enabled, GrayText when
			// disabled.
			PaintHelper.DrawArrow(grfx,rect.Width,rect,mode,cPen);
	
			cPen.Dispose();cPen=null;
		}
		#endregion Button Desinger & Style Management

		#region Auxiliar methods

		private bool layoutDirty=true;
		
		/// <summary>
		/// With no border style, a border is still drawn in Highlight hover mode while the pointer
		/// is over the control, a part is selected or the calendar is open.
		/// </summary>
		private bool IsBorderVisible()
		{
			if(this.BorderStyle!=BorderStyle.None)
			{
				return true;
			}
			if(this.HoverMode==HoverMode.Highlight)
			{
				if(IsMouseOver() || GetCurrentElement()!=null || DroppedDown)
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Any change to size, format, font, buttons or style goes through here; the next OnPaint
		/// recomputes bounds once and clears the flag.
		/// </summary>
		internal void InvalidateLayout()
		{
			layoutDirty=true;
			Invalidate();
		}

		#endregion Auxiliar methods
		
		#region OnPaint Method
		
		protected override void OnPaint(PaintEventArgs e)
		{
			// Layout happens lazily inside paint because measuring needs the Graphics object of
			// the paint event.
			if(layoutDirty==true)
			{
				LayoutElements(e.Graphics);
				layoutDirty=false;
			}
			Brush f;
			// Theming is decided here on every paint, before any IsThemed check below uses it.
			this.SetUseThemes(Office2003Painter.IsSoftBlueTheme(this.VisualStyle==VisualStyle.Office2003));
			if (Enabled)
			{
				f=new SolidBrush(BackColor);
				e.Graphics.FillRectangle(f,ClientRectangle);
				f.Dispose();
				// An unchecked check box greys out the date text while the control stays enabled.
				if(showCheckBox && !isChecked)
				{
					f=new SolidBrush(SystemColors.GrayText);
				}
				else
				{
					f=new SolidBrush(ForeColor);
				}
			}
			else
			{
				e.Graphics.FillRectangle(SystemBrushes.Control,ClientRectangle);	
				f=new SolidBrush(SystemColors.GrayText);
			}
			if(this.EditStyle==EditStyle.Masked)
			{
				foreach(DateElement jElem in elements)
				{
					// Inflating by zero yields an unchanged copy of the part's bounds.
					Rectangle cDraw=Rectangle.Inflate(jElem.Bounds,0,0);
					string cString=jElem.GetDisplayText(currentValue,isNullDate);
					StringFormat cFormat=jElem.DrawFormat;
					// The flag is OR-ed into the part's own StringFormat, so it stays set on that
					// part's format once applied.
					if(RightToLeft==RightToLeft.Yes)
						cFormat.FormatFlags|=StringFormatFlags.DirectionRightToLeft;
					if(jElem.Selected && Focused)
					{
						// The selected part is highlighted only while focused and, when a check
						// box is shown, only while it is checked.
						if(!showCheckBox || isChecked)
						{
							e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Highlight,cDraw);
							e.Graphics.DrawString(cString,Font,System.Drawing.SystemBrushes.HighlightText,cDraw,cFormat);
							continue;
						}
					}
					e.Graphics.DrawString(cString,Font,f,new RectangleF(cDraw.X,cDraw.Y,cDraw.Width,cDraw.Height),cFormat);
				}
			}
			else
			{
				StringFormat cFormat=new StringFormat();
				cFormat.LineAlignment=StringAlignment.Center;
				// In free style the text is drawn behind the text box at the text box's bounds.
				e.Graphics.DrawString(this.Text,Font,f,this.textBox.Bounds,cFormat);
			}
			f.Dispose();f=null;
			{
				bool painted=false;
				{
					bool hover=false;
					bool dropped=false;
					if(this.HoverMode==HoverMode.Highlight)
					{
						// hover is true when the pointer is over the control, it has focus or a
						// part is selected; both hover and dropped stay false unless HoverMode is
						// Highlight.
						hover=((IsMouseOver()) || (Focused) || (GetCurrentElement()!=null));
						dropped=DroppedDown;
					}
					{
						if(IsBorderVisible())
						{
							if(IsThemed(ThemedArea.Border))
							{
								// Themed borders use the Office palette for Office2003 and
								// ThemeRenderer otherwise; a false result from ThemeRenderer falls
								// through to the manual drawing below.
								painted=true;
                                if (this.VisualStyle == VisualStyle.Office2003)
                                {
                                    Pen cColor;
                                    if(Enabled)
                                        cColor=new Pen(GetOfficeColors().BorderColor);
                                    else 
                                        cColor=new Pen(SystemColors.ControlDark);
                                    PaintHelper.DrawFlatBorder(e.Graphics, cColor, ClientRectangle);
                                    cColor.Dispose();cColor=null;
                                }
                                else
                                    painted=ThemeRenderer.DrawBorder(e.Graphics,ClientRectangle,Enabled);
							}
							if(!painted)
							{
								// An effective Flat border in Office2003 uses the shared hover pen
								// while hovered or dropped and the flat border pen otherwise.
								if(GetEffectiveBorderStyle()==BorderStyle.Flat && VisualStyle==VisualStyle.Office2003)
								
								{
									if(hover || dropped)
									{
										PaintHelper.DrawFlatBorder(e.Graphics,buttonsStyle.HoverBorderPen,ClientRectangle);
									}
									else
									{
										PaintHelper.DrawFlatBorder(e.Graphics,GetFlatBorderPen(),ClientRectangle);
									}
									painted=true;
								}
								if(!painted)
								{
									PaintHelper.DrawBorder(e.Graphics,controlStyle,ClientRectangle,GetEffectiveBorderStyle());
								}
							}
						}
						// painted is reset before each button so one area's themed result does not
						// suppress another's fallback drawing.
						painted=false;
						if(showCheckBox)
						{
							if(IsThemed(ThemedArea.DropDownButton))
							{
								if (this.VisualStyle == VisualStyle.Office2003)
								{
									DrawOfficeCheckBox(e.Graphics);
									painted=true;
								}
								else
									painted=ThemeRenderer.DrawCheckBox(e.Graphics,checkBoxButton.Bounds,checkBoxButton.Selected,checkBoxButton.Pressed,isChecked,Enabled);
							}
							if(!painted)
							{
								DrawCheckBox(e.Graphics);
							}
							painted=false;
						}

						// The && binds tighter than the ||, so fore-color hover also holds
						// whenever HoverMode is None and a border style is set.
						bool forecolorHover=hover || dropped || HoverMode==HoverMode.None && (BorderStyle!=BorderStyle.None);
						// DropDown
						if(showDropDown)
						{
							if(IsThemed(ThemedArea.DropDownButton))
							{
								if (this.VisualStyle == VisualStyle.Office2003)
								{
									if(!IsDropDownEnabled())
									{
										e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control,dropDownButton.Bounds);
									}
									// The drop-down button is drawn pressed while the calendar is
									// open even if the mouse has been released.
									GetOfficeColors().DrawButton(e.Graphics,dropDownButton.Bounds,dropDownButton.Bounds,hover || dropDownButton.Selected,dropped || (dropDownButton.Pressed || DroppedDown),IsDropDownEnabled(),true,forecolorHover,borderWidth>0);
									DrawArrow(e.Graphics,dropDownButton.Bounds,1);
									painted=true;
								}
								else
								{
									painted=ThemeRenderer.DrawDropDownButton(e.Graphics,dropDownButton.Bounds,hover || dropDownButton.Selected,dropped || dropDownButton.Pressed,IsDropDownEnabled());
								}
							}
							if(!painted)
							{
								dropDownButton.Draw(e.Graphics,buttonsStyle,IsDropDownEnabled(),hover,dropped,this.VisualStyle==VisualStyle.Office2003 && forecolorHover,GetFlatBorderPen(),borderWidth>0,this.VisualStyle==VisualStyle.Office2003);
							}
							painted=false;
						}

						// Up-Down
						if(showUpDown)
						{
							if(IsThemed(ThemedArea.SpinButtons))
							{
								if (this.VisualStyle == VisualStyle.Office2003)
								{
									Rectangle jNewRect=upButton.Bounds;
									// The Office background spans both spin buttons: with the up
									// button at top 2 and the down button ending at 18, the
									// rectangle starts at 2 with height 16.
									jNewRect.Height=downButton.Bounds.Bottom-upButton.Bounds.Top;
									GetOfficeColors().DrawButton(e.Graphics,jNewRect,upButton.Bounds,hover || upButton.Selected,upButton.Pressed,Enabled,true,forecolorHover,borderWidth>0);
									DrawArrow(e.Graphics,upButton.Bounds,-1);
									painted=true;
								}
								else
								{
									painted=ThemeRenderer.DrawUpButton(e.Graphics,upButton.Bounds,hover || upButton.Selected,upButton.Pressed,Enabled);
								}
							}
							if(!painted)
							{
								upButton.Draw(e.Graphics,buttonsStyle,Enabled,hover,dropped,this.VisualStyle==VisualStyle.Office2003 && forecolorHover,GetFlatBorderPen(),borderWidth>0,this.VisualStyle==VisualStyle.Office2003);
							}
							painted=false;


							if(IsThemed(ThemedArea.SpinButtons))
							{
								if (this.VisualStyle == VisualStyle.Office2003)
								{
									Rectangle jNewRect=upButton.Bounds;
									jNewRect.Height=downButton.Bounds.Bottom-upButton.Bounds.Top;
									GetOfficeColors().DrawButton(e.Graphics,jNewRect,downButton.Bounds,hover || downButton.Selected,downButton.Pressed,Enabled,true,forecolorHover,borderWidth>0);
									DrawArrow(e.Graphics,downButton.Bounds,1);
									painted=true;
								}
								else
								{
									painted=ThemeRenderer.DrawDownButton(e.Graphics,downButton.Bounds,hover || downButton.Selected,downButton.Pressed,Enabled);
								}
							}
							if(!painted)
							{
								downButton.Draw(e.Graphics,buttonsStyle,Enabled,hover,dropped,this.VisualStyle==VisualStyle.Office2003 && forecolorHover,GetFlatBorderPen(),borderWidth>0,this.VisualStyle==VisualStyle.Office2003);
							}
							painted=false;
						}
						
                        // Without theming, the button under the pointer is redrawn last in flat or
                        // pop-up style so its hot look sits on top; the check box is left out.
                        if (!useThemes || themedAreas == ThemedArea.None)
                        {
                            if (buttonsStyle.IsFlatOrPopUp && hotButton != null && hotButton != checkBoxButton)
                            {
                                // Mouse over the high-level button.
                                hotButton.Draw(e.Graphics, buttonsStyle, Enabled, hover, dropped, this.VisualStyle == VisualStyle.Office2003 && IsBorderVisible(), GetFlatBorderPen(), borderWidth > 0, this.VisualStyle == VisualStyle.Office2003);
                            }
                        }
						// Pens and style resources are released after every paint and recreated on
						// the next, and officeColors is cleared so GetOfficeColors rebuilds it.
						ReleaseFlatBorderPen();
						controlStyle.DisposeResources();
						buttonsStyle.DisposeResources();
						if(officeColors!=null)
						{
							officeColors.ReleaseResources();officeColors=null;
						}
					}
				}
				return;
			}
		}

		/// <summary>
		/// Draws an 11-pixel check box square centered in the check box button, one pixel right of
		/// center.
		/// </summary>
		private void DrawOfficeCheckBox(System.Drawing.Graphics grfx)
		{
			Brush cColor=null;
			Pen cPen=null;
			System.Drawing.Color jColor=System.Drawing.Color.Empty;

			  // Iconic Style
			Rectangle jPos=checkBoxButton.Bounds;
			// With integer division: bounds at 2,2 sized 17 by 16 give a square at 6,4 (left
			// 2+(17-11)/2+1, top 2+(16-11)/2).
			Rectangle cRect=new Rectangle(jPos.Left+(jPos.Width-11)/2+1,jPos.Top+(jPos.Height-11)/2,11,11);

			if(this.Enabled==false)
			{
				// Disabled
				cColor=new SolidBrush(SystemColors.Window);
				jColor=PaintHelper.BlendColors(Color.Black,SystemColors.Control,.14f);
				cPen=new Pen(jColor);
			}
			else
			{
				// Enabled Button
				if(officeColors!=null)
				{
					jColor=SystemColors.Highlight;
					if(checkBoxButton.Selected)
					{
						if(checkBoxButton.Pressed)
						{
							cColor=new LinearGradientBrush(cRect,officeColors.HotPressedBegin,officeColors.HotPressedEnd,LinearGradientMode.Vertical);
						}
						else
						{
							cColor=new LinearGradientBrush(cRect,officeColors.HotBegin,officeColors.HotEnd,LinearGradientMode.Vertical);
						}
					}
					else
					{
						cColor=new LinearGradientBrush(cRect,officeColors.NormalColor,Color.White,LinearGradientMode.ForwardDiagonal);
						Blend cB=new Blend(3);
						cB.Positions=new float[]{0.0f,.30f,1.0f};
						cB.Factors=new float[]{.40f,.6f,1.00f};
						((LinearGradientBrush) cColor).Blend=cB;
					}
					cPen=new Pen(officeColors.BorderColor);
				}
				else if(checkBoxButton.Selected)
				{
					if(checkBoxButton.Pressed)
					{
						cColor=new SolidBrush(buttonsStyle.PressedFormatStyle.BackColor);
					}
					else
					{
						cColor=new SolidBrush(buttonsStyle.HotFormatStyle.BackColor);
					}
					jColor=SystemColors.Highlight;
					cPen=new Pen(SystemColors.Highlight);
				}
				else
				{
					// Enabled
					jColor=SystemColors.ControlDark;
					cColor=new LinearGradientBrush(cRect,SystemColors.ControlDark,Color.White,LinearGradientMode.ForwardDiagonal);
					Blend cB=new Blend(3);
					cB.Positions=new float[]{0.0f,.30f,1.0f};
					cB.Factors=new float[]{.6f,.8f,1.00f};
					((LinearGradientBrush) cColor).Blend=cB;
					cPen=new Pen(SystemColors.ControlDark);
				}
			}
			// SquareFill
			grfx.FillRectangle(cColor,cRect);
			cColor.Dispose();cColor=null;
			// Square Border
			PaintHelper.DrawFlatBorder(grfx,cPen,cRect);cPen.Dispose();
			// Reset Color
			if(Enabled && jColor.GetBrightness()>.4)
			{
				jColor=PaintHelper.BlendColors(jColor,Color.Black,.75f);
			}
			// Cheked Mark
			if(isChecked)
			{
				// The mark is drawn one pixel inside the square, and DrawCheckMark insets one more
				// pixel.
				Rectangle jNewRect=cRect;jNewRect.Inflate(-1,-1);
				cPen= new Pen(jColor);
				DrawCheckMark(grfx,jNewRect,cPen);
				cPen.Dispose();
			}
		}
		#endregion OnPaint Method

        #region Mouse over combo

		private bool mouseOver = false;

        private bool IsMouseOver()
        {
            return mouseOver;
        }

        private void SetMouseOver(bool value)
        {
            // Repaints on hover changes only in Highlight mode, the only mode where hover alters
            // the drawing.
            if (mouseOver != value)
            {
                mouseOver = value;
                if (this.HoverMode == HoverMode.Highlight)
                {
                    Invalidate();
                }
            }
        }
        #endregion

        #region Mouse over button
		private void DrawCheckBox(System.Drawing.Graphics grfx)
		{
			// Office2003 always uses the Office look, whatever the theming state.
			if(this.VisualStyle==VisualStyle.Office2003)
			{
				this.DrawOfficeCheckBox(grfx);
				return;
			}
			Rectangle jPos=checkBoxButton.Bounds;
			Rectangle cRect=new Rectangle(jPos.Left+(jPos.Width-11)/2+1,jPos.Top+(jPos.Height-11)/2,11,11);
			if(this.Enabled)
			{
				// DrawFlatBorder returns the rectangle used for the fill and the check mark.
				cRect=PaintHelper.DrawFlatBorder(grfx,GetFlatBorderPen(),cRect);
			}
			else
			{
				cRect=PaintHelper.DrawFlatBorder(grfx,SystemPens.GrayText,cRect);
			}
			if(this.Enabled)
			{
				grfx.FillRectangle(SystemBrushes.Window,cRect);
			}
			else
			{
				grfx.FillRectangle(SystemBrushes.Control,cRect);
			}
			if(isChecked)
				DrawCheckMark(grfx,cRect,null);
		}

		/// <summary>
		/// Draws a check as a run of 3-pixel vertical strokes, one per column, moving down for the
		/// first two columns and up after.
		/// </summary>
		private void DrawCheckMark(System.Drawing.Graphics grfx,Rectangle rect,Pen forced_color)
		{
			if(forced_color==null)
			{
				forced_color=SystemPens.WindowText;
				if(!Enabled)
				{
					forced_color=SystemPens.GrayText;
				}
			}
			rect.Inflate(-1,-1);
			// For a 7-pixel-wide rectangle the stroke tops are at top+2, +3, +4, +3, +2, +1 and
			// top, giving a short down stroke and a longer up stroke.
			int jh=rect.Top+2;int jv=rect.Left;
			for(int i=0;i<rect.Width;i++)
			{
				grfx.DrawLine(forced_color,jv,jh,jv,jh+2);
				if(i<2)
				{
					jh++;
				}
				else
				{
					jh--;
				}
				jv++;
			}
			return;
		}
		#endregion Mouse over button

        #region Edit Object Management
		/// <summary>
		/// Splits the display format into parts; consecutive equal format letters form one part,
		/// for example M/d/yyyy gives M, /, d, /, yyyy with a false flag on each, and h:mm gives h
		/// (false), : (true), mm (false).
		/// </summary>
		private void BuildElements()
		{
			// Update
			if(this.EditStyle == EditStyle.Free)
				UpdateTextBoxText();

			// The selected part's position is remembered so the part at the same index can be
			// selected again in the rebuilt list.
			int recalc=-1;
			if(currentElement!=null)
			{
				if(elements!=null)
				{
					for(int s=0;s<elements.Length;s++)
					{
						if(currentElement==elements[s])
						{
							recalc=s;
							break;
						}
					}
				}
			}
			ArrayList jlist=new ArrayList();
			string cstr=GetFormatString();
			// CurrElem
			string jcurr="";
			// Letter
			string previous="";
			int value=0;
			// WasDate
			bool isdate=false;
			// Dates
			bool isonDate=false;
			if(cstr.Length>0)
			{
				do
				{
					string cfrom=cstr.Substring(value,1);
					// An opening quote flushes the pending run as its own part; the quotes
					// themselves never appear in any part, and the closing quote does not flush,
					// so for 'at' h the quoted text joins the following space and gives at plus
					// space (true) and h (false).
					if(cfrom=="'")
					{
						isonDate=!isonDate;
						if(isonDate && jcurr.Length>0)
						{
							jlist.Add(new DateElement(isdate,jcurr));
							jcurr="";
						}
					}
					else if(!isonDate)
						if(this.IsFormatChar(cfrom))
						{
							// Two different format letters in a row split, so HHmm gives HH and
							// mm.
							if(cfrom==previous)
							{
								jcurr+=cfrom;
							}
							else
							{
								if(jcurr.Length>0)
								{
									jlist.Add(new DateElement(isdate,jcurr));
								}
								jcurr=cfrom;
							}
							isdate=false;
						}
						else if(cfrom==".")
						{
							if(jcurr.Length>0)
							{
								jlist.Add(new DateElement(false,jcurr));
							}
							jlist.Add(new DateElement(false,"."));
							jcurr="";
						}
						else if(cfrom=="/")
						{
							if(jcurr.Length>0)
							{
								jlist.Add(new DateElement(false,jcurr));
							}
							jlist.Add(new DateElement(false,"/"));
							jcurr="";
						}
						else
						{
							// Other characters extend a literal run when the previous character
							// was literal, and start a new one after a format run.
							if(isdate)
							{
								jcurr+=cfrom;
							}
							else
							{
								if(jcurr.Length>0)
								{
									jlist.Add(new DateElement(false,jcurr));
								}
								jcurr=cfrom;
							}
							isdate=true;
						}
					else
					{
						jcurr+=cfrom;
						isdate=true;
					}
					previous=cfrom;
					value++;
				}
				while(value<cstr.Length);
				if(jcurr.Length>0)
				{
					jlist.Add(new DateElement(isdate,jcurr));
				}
				
			}
			elements=new DateElement[jlist.Count];
			jlist.CopyTo(elements);
			if(recalc!=-1)
			{
				try
				{
					// SetCurrentElement still sees the old part as current, so that part's typed
					// input is committed to the value before the new part is selected.
					SetCurrentElement(elements[recalc]);
				}
				catch
				{
					// When the new format has fewer parts than the old index, the indexer throws
					// and the selection is cleared instead.
					SetCurrentElement(null);
				}
			}
			InvalidateLayout();
			return;
		}
                
		/// <summary>
		/// Only y, t, m, M, d, h, H and s are treated as format letters; any other character, such
		/// as f or z, is literal text.
		/// </summary>
		private bool IsFormatChar(string a)
		{
			if(a=="y")
			{
				return true;
			}
			if(a=="t")
			{
				return true;
			}
			if(a=="m")
			{
				return true;
			}
			if(a=="M")
			{
				return true;
			}
			if(a=="d")
			{
				return true;
			}
			if(a=="h")
			{
				return true;
			}
			if(a=="H")
			{
				return true;
			}
			if(a=="s")
			{
				return true;
			}
			return false;
		}

		#endregion  Edit Object Management

		#region Date Management
		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick (e);
		}

		[
		Description("The minimum allowable date"),
		Editor(typeof(Design.DateTimeEditor),typeof(UITypeEditor)),
		TypeConverter(typeof(System.ComponentModel.DateTimeConverter))
		]
		public DateTime  MinDate
		{
			get
			{
				// The limits live on the calendar, so the combo and its drop-down share the same
				// range.
				return calendar.MinDate;
			}

			set
			{
				calendar.MinDate = value;
				// Moving a limit pulls the current date back inside it at once.
				ClampValue();
			}
		}

		
		[
		Description("The maximum allowable date"),
		Editor(typeof(Design.DateTimeEditor),typeof(UITypeEditor)),
		TypeConverter(typeof(System.ComponentModel.DateTimeConverter))
		]
		public DateTime  MaxDate
		{
			get
			{
				return calendar.MaxDate;
			}

			set
			{
				calendar.MaxDate = value;
				ClampValue();
			}
		}

		public  void ResetMaxDate()
		{
			// The default maximum is DateTime.MaxValue truncated to midnight of its day and then
			// moved back one year; ShouldSerializeMaxDate compares against the same computed
			// value.
			DateTime cmax=DateTime.MaxValue;
			cmax = cmax.Date;
			MaxDate=cmax.AddYears(-1);
		}

		public  bool  ShouldSerializeMaxDate()
		{
			DateTime cmax=DateTime.MaxValue;
			cmax = cmax.Date;

			return!MaxDate.Equals(cmax.AddYears(-1));
		}

		public  bool  ShouldSerializeMinDate()
		{
			// The default minimum is one month after DateTime.MinValue, the same value
			// ResetMinDate assigns.
			DateTime cmax=DateTime.MinValue;
			return!MinDate.Equals(cmax.AddMonths(1));
		}

		public  void  ResetMinDate()
		{
			DateTime cmin=DateTime.MinValue;
			MinDate=cmin.AddMonths(1);
		}

		private  void ClampValue()
		{
			if(currentValue<MinDate)
			{
				// A non-null date is moved through Value so events fire; a null date's stored
				// value is corrected silently.
				if (!IsNullDate)
				{
					Value=MinDate; // OnValueChanged is launcher
				}
				else
					currentValue=MinDate;
			}
			else if(currentValue>MaxDate)
			{
				if (!IsNullDate)
				{
					Value=MaxDate; // On ValueChanged is launcher
				}
				else
					currentValue=MaxDate;
			}
		}
		#endregion Date Management

		#region Edit Management 1
		private DateElement currentElement=null;

		private  DateElement GetCurrentElement()
		{
			return currentElement;
		}

		/// <summary>
		/// Switches the selected part: the old part's typed input is committed to Value first, and
		/// the new part is refused when it is not editable or an unchecked check box is shown.
		/// </summary>
		private  void SetCurrentElement(DateElement a)
		{
			if(a!=currentElement)
			{
				if(currentElement!=null)
				{
					DateTime cfrom=currentElement.ApplyInput(currentValue);
					currentElement.Selected = false;
					// The field is cleared before Value is assigned so SetValueCore, which
					// reselects whatever part is current, finds none and does not re-enter this
					// method for the old part.
					currentElement=null;
					Value=cfrom;
				}
				if((a!=null && a.IsEditable()==false) || (showCheckBox && isChecked==false))
				{
					currentElement=null;
				}
				else
				{
					currentElement=a;
				}
				if(currentElement!=null)
				{
					// The new part starts from the current date so its typed input builds on that
					// date.
					currentElement.SetDate(currentValue);
					currentElement.Selected = true;
				}
				InvalidateLayout();
			}
		}
		#endregion Edit Management 1

		#region Input Management
		protected override bool IsInputKey(Keys keyData)
		{
			// Arrows and Delete are handled by OnKeyDown only while the calendar is closed; while
			// it is open they go through ProcessDialogKey to the calendar.
			switch(keyData)
			{
				case Keys.Up:
				case Keys.Down:
				case System.Windows.Forms.Keys.Left:
				case System.Windows.Forms.Keys.Right:
				case Keys.Delete:
				{
					return !droppedDown;
				}
				default:
				{
					return false;
				}
			}
		}

		protected override bool IsInputChar(char charCode)
		{
			if(char.IsLetterOrDigit(charCode))
				return true;
			return base.IsInputChar (charCode);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			// Keys forwarded from the free-style text box set forwarding, so they never edit
			// masked parts; nothing happens either when no part is selected.
			if(e.Handled == false && currentElement != null && forwarding==false)
			{
				switch(e.KeyCode)
				{
					case Keys.Delete:
						// Delete makes the control null only when it is editable and Nullable; the
						// stored date is kept.
						if(!ReadOnly && nullable)
						{
							IsNullDate = true;
						}
						break;
					case System.Windows.Forms.Keys.Up:
						if(readOnly)
						{
							break;
						}
						// Up or Down on a null control does not step; it restores the date as
						// today, and stepping starts from the next key.
						if(isNullDate)
						{
							IsNullDate = false;
							Value = DateTime.Today;
						}
						else
						{
							Value=currentElement.Increment(currentValue,increments,MaxDate);
						}
						break;
					case System.Windows.Forms.Keys.Down:
						if(ReadOnly)
						{
							break;
						}
						if(isNullDate)
						{
							IsNullDate = false;
							Value = DateTime.Today;
						}
						else
						{

							Value=currentElement.Decrement(currentValue,increments,MinDate);
						}
						break;
					case System.Windows.Forms.Keys.Left:
						// In right-to-left layout the arrow keys swap direction, so Left selects
						// the next part.
						if(RightToLeft == RightToLeft.No)
							SelectPreviousElement();
						else SelectNextElement();
						break;
					case System.Windows.Forms.Keys.Right:
						if(RightToLeft == RightToLeft.No)
							SelectNextElement();
						else SelectPreviousElement();
						break;
				}
			}
		}

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			if(ReadOnly)
			{
				return;
			}
			if(e.Handled == false && forwarding==false)
			{
				// With a check box, space toggles Checked; without one it moves to the next part,
				// as the separator characters do.
				if(ShowCheckBox)
				{
					// CheckedMode
					if(e.KeyChar.Equals(' '))
					{
						Checked=!Checked;
					}
				}
					if(e.KeyChar.Equals(' '))
					{
						if(!showCheckBox)
						{
							SelectNextElement();
						}
						return;
					}
					else if(e.KeyChar.Equals(','))
					{
						SelectNextElement();
						return;
					}
					else if(e.KeyChar.Equals('.'))
					{
						SelectNextElement();
						return;
					}
					else if(e.KeyChar.Equals(':'))
					{
						SelectNextElement();
						return;
					}
					else if(e.KeyChar.Equals('-'))
					{
						SelectNextElement();
						return;
					}
					else if(e.KeyChar.Equals('/'))
					{
						SelectNextElement();
						return;
					}
					else
					{
						if (currentElement!=null)
						{
							// On a null control the key is applied to today's date, and only an
							// accepted key makes the control non-null with today as the starting
							// date.
							if (isNullDate)
							{
								if (currentElement.ProcessKey(e.KeyChar,DateTime.Today))
								{
									if(IsNullDate)
										currentValue=DateTime.Today;
									IsNullDate=false;
									Invalidate();
								}
								if (isNullDate==false)
								{
									// A completed part advances the selection; on the last part it
									// is deselected and reselected, which commits its input and
									// restarts it from the new date.
									if(currentElement.IsComplete())
									{
										if(currentElement!=GetLastElement())
										{
											SelectNextElement();
											return;
										}
										else
										{
											SetCurrentElement(null);
											SetCurrentElement(GetLastElement());
											return;
										}
									}
								}
							}
							else
							{
								if(currentElement.ProcessKey(e.KeyChar,currentValue))
								{
									Invalidate();
								}
								if(currentElement.IsComplete())
								{
									if(currentElement!=GetLastElement())
									{
										SelectNextElement();
										return;
									}
									else
									{
										SetCurrentElement(null);
										SetCurrentElement(GetLastElement());
										return;
									}
								}
							}
						}
					}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			// Mouse events forwarded from the text box are ignored here, so clicking into the text
			// box neither selects parts nor presses buttons.
			if(forwarding==false)
			{

			SetHotButton(null);
			if(textBox!=null)
			{
				// Focus goes to the text box in free style and to the control in masked style; if
				// focus did not land inside the control, the click is ignored.
				PaintHelper.SetFocus(this.textBox);
			}
			else
			{
				PaintHelper.SetFocus(this);
			}
			if(!ContainsFocus)
			{
				return;
			}
			if (e.Button==MouseButtons.Left)
			{
				// ReadOnly
				if (ReadOnly || !this.PressButtonAt(e.X,e.Y))
				{
					Rectangle cMega=ClientRectangle;
					// Only clicks inside the border select a part; with borderWidth 2 on a 200 by
					// 20 control that is the rectangle at 2,2 sized 196 by 16.
					cMega.Inflate(-borderWidth,-borderWidth);
					if(cMega.Contains(e.X,e.Y))
					{
						SetCurrentElement(GetElementAt(e.X,e.Y));
					}
					return;
				}
			}
			}
		}
		#endregion Input Management

		#region Subcontrols Management
		private ComboButton pressedButton=null;
				
		private ComboButton GetPressedButton()
		{
			return pressedButton;
		}
		
		/// <summary>
		/// Switching the pressed button updates the Pressed flags and runs the button's action
		/// once; releasing the mouse passes null, which stops the repeat timer.
		/// </summary>
		private void SetPressedButton(ComboButton a)
		{
			if(pressedButton!=a)
			{
				if(pressedButton!=null)
				{
					pressedButton.Pressed = false;
				}
				pressedButton=a;
				if(pressedButton!=null)
				{
					pressedButton.Pressed = true;
				}
				OnButtonPressed();
			}
		}

		private void OnButtonPressed()
		{
			// The drop-down and check box act once per press, the up and down buttons step and arm
			// the repeat timer, and only a null button stops the timer; nothing runs while the
			// control is disabled.
			if(Enabled)
			{
				if(pressedButton==dropDownButton)
				{
					if (this.IsDropDownEnabled())
					{
						ShowDropDownCalendar();
					}
					return;
				}
				else if(pressedButton==checkBoxButton)
				{
					ToggleChecked();
					return;
				}
				else if(pressedButton!=null)
				{
					StepValue(pressedButton);
					return;
				}
				repeatTimer.Enabled=false;
			}
		}

		private  void ToggleChecked()
		{
			Checked=!Checked;
		}
		
		private  void ShowDropDownCalendar()
		{
			DropCalendar(true);
		}

		/// <summary>
		/// Steps once immediately; the timer's first tick comes after 300 ms, later ticks every 150
		/// ms.
		/// </summary>
		private  void StepValue(ComboButton a)
		{
			if(currentElement!=null)
			{
				if(isNullDate)
				{
					IsNullDate = false;
					Value = DateTime.Today;
				}
				else
				{
					if(a==upButton)
					{
						Value=currentElement.Increment(currentValue,increments,MaxDate);
					}
					else
					{
						Value=currentElement.Decrement(currentValue,increments,MinDate);
					}

				}
				
				repeatTimer.Interval=300;
				repeatTimer.Enabled=true;
			}
		}

		private bool PressButtonAt(int a,int b)
		{
			ComboButton cfrom=this.GetButtonAt(a,b);
			SetPressedButton(cfrom);
			return!(cfrom==null);
		}

		/// <summary>
		/// Buttons are tested in a fixed order, drop-down first, so overlapping bounds resolve to
		/// the earlier button.
		/// </summary>
		private ComboButton GetButtonAt(int a,int b)
		{
			if(dropDownButton.Contains(a,b))
			{
				return dropDownButton;
			}
			if(upButton.Contains(a,b))
			{
				return upButton;
			}
			if(downButton.Contains(a,b))
			{
				return downButton;
			}
			if(checkBoxButton.Contains(a,b))
			{
				return checkBoxButton;
			}
			return null;
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp (e);
			if(forwarding==false)
			{
				SetPressedButton(null);
			}
		}


		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);
			if(forwarding==false)
			{
				if(pressedButton!=null)
				{
					// Dragging off a held button clears its Pressed flag so the repeat tick stops
					// stepping, and dragging back on resumes it.
					pressedButton.Pressed = pressedButton.Contains(e.X,e.Y);
				}
				if(e.Button==MouseButtons.None)
				{
					// The hot button is tracked only while no mouse button is held.
					SetHotButton(this.GetButtonAt(e.X,e.Y));
				}
			}
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter (e);
			SetMouseOver(true);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);
			SetHotButton(null);
			SetMouseOver(false);
		}
		
		private ComboButton hotButton=null;

		private  ComboButton GetHotButton()
		{
			return hotButton;
		}

		private  void SetHotButton(ComboButton a)
		{
			if(hotButton!=a)
			{
				if(hotButton!=null)
				{
					hotButton.Selected = false;
				}
				hotButton=a;
				if(hotButton!=null)
				{
					hotButton.Selected = true;
				}
			}
		}

		/// <summary>
		/// A click on an editable part selects it; a click on a separator or literal selects the
		/// next editable part after it.
		/// </summary>
		private DateElement GetElementAt(int x,int y)
		{
			bool markNext=false;
			foreach(DateElement cfrom in elements)
			{
				if(markNext && cfrom.IsEditable())
				{
					return cfrom;
				}
				if(cfrom.Bounds.Contains(x,y))
				{
					if(cfrom.IsEditable())
					{
						return cfrom;
					}
					markNext=true;
				}
			}
			// A click outside every part keeps the current part, or selects the last editable part
			// when the click is right of the last part or nothing was selected.
			if(GetCurrentElement()!=null)
			{
				// Check if is On Right after element
				if(elements!=null)
				{
					DateElement lastElement=elements[elements.Length-1];
					if(x>lastElement.Bounds.Right)
					{
						return GetLastElement();
					}
				}
				return GetCurrentElement();
			}
			return GetLastElement();

		}

		private void SelectFirstElement()
		{
			if(elements!=null)
			{
				foreach(DateElement cfrom in elements)
				{
					if(cfrom.IsEditable())
					{
						SetCurrentElement(cfrom);
						return;
					}
				}
			}
			return;
		}

		/// <summary>
		/// Selects the first editable part after the current one, wrapping to the first editable
		/// part at the end or when nothing is selected.
		/// </summary>
		private void SelectNextElement()
		{
			if(elements!=null)
			{
				bool mark=false;
				foreach(DateElement cfrom in elements)
				{
					if(cfrom.IsEditable())
					{
						if(mark)
						{
							SetCurrentElement(cfrom);
							return;
						}
					}
					if(cfrom==currentElement)
					{
						mark=true;
					}
				}
			}
			SelectFirstElement();
		}

		/// <summary>
		/// Mirrors SelectNextElement by scanning backwards and wrapping to the last editable part.
		/// </summary>
		private void SelectPreviousElement()
		{
			if(elements!=null)
			{
				bool mark=false;
				for(int i=elements.Length-1; i>=0;i--)
				{
					DateElement element = elements[i];
					if(element.IsEditable())
					{
						if(mark)
						{
							SetCurrentElement(element);
							return;
						}
					}
					if(element==currentElement)
					{
						mark=true;
					}
				}
			}
			SelectLastElement();
		}
		private void SelectLastElement()
		{
			if(elements!=null)
			{
				for(int i=elements.Length-1;i>=0;i--)
				{
					DateElement jlm=elements[i];
					if(jlm.IsEditable())
					{
						SetCurrentElement(jlm);
						return;
					}
				}
			}
			return;
		}

		/// <summary>
		/// Returns the last editable part without selecting it, or null when the list has none.
		/// </summary>
		private DateElement GetLastElement()
		{
			if(elements!=null)
			{
				for(int i=elements.Length-1;i>=0;i--)
				{
					DateElement jlm=elements[i];
					if(jlm.IsEditable())
					{
						return jlm;
					}
				}
			}
			return null;
		}

		private DateElement GetFirstElement()
		{
			if(elements!=null)
			{
				for(int i=0;i<elements.Length;i++)
				{
					DateElement jlm=elements[i];
					if(jlm.IsEditable())
					{
						return jlm;
					}
				}
			}
			return null;
		}
		#endregion Subcontrol Management

		#region Miscelanea

		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus (e);
			if(textBox!=null)
			{
				// focusingTextBox suppresses TextBoxGotFocus from calling OnGotFocus again while
				// focus is handed to the text box.
				focusingTextBox=true;
				PaintHelper.SetFocus(textBox);
				focusingTextBox=false;
			}
			Invalidate();
		}
  
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus (e);
			SetPressedButton(null);
			// Losing focus closes an open calendar and any nested drop-down of the calendar with
			// cancel set, so the shown date is not committed.
			if(droppedDown)
			{
				if(calendar.ChildDropDown!=null && calendar.ChildDropDown.IsDropped)
				{
					calendar.ChildDropDown.UnDrop(true);
				}

				calendar.UnDrop(true);
			}
			Invalidate();
		}

		protected override void OnEnter(EventArgs e)
		{
			base.OnEnter (e);
			// Entering the control always selects the first editable part, also in free style.
			SelectFirstElement();
		}

		protected override void  OnLeave(EventArgs e)
		{
			base.OnLeave(e);
			if(this.EditStyle == EditStyle.Masked)
			{
				// Leaving commits the selected part's input, and the self-assignments run each
				// getter's parse-and-commit path and then each setter's null and clamp rules.
				SetCurrentElement(null);
				Value = Value;
				BindableValue = BindableValue;
			}
		}
		#endregion Miscelanea

		#region CalendarCombo Styles & Visual Managemente 
		private HoverMode hoverMode = HoverMode.None;
		private BorderStyle borderStyle = BorderStyle.SunkenLight3D;

		[	
		Category("Appearance"),
		DefaultValue(typeof(BorderStyle),"SunkenLight3D"), 
		Description("The CalendarCombo´s border style.")
		]
		public BorderStyle BorderStyle
		{
			get
			{
				return borderStyle;
			}
			set
			{
				if(!(Enum.IsDefined(typeof (BorderStyle),value)))
				{throw new InvalidEnumArgumentException();}
				if(borderStyle!=value)
				{
					borderStyle=value;
					InvalidateLayout();
					Invalidate();
				}
			}
		}
		
		[
		DefaultValue(typeof(HoverMode),"None"),
		Description("Specifies the effect of the control when the mouse hovers over it")
		]
		public HoverMode HoverMode
		{
			get
			{
				return hoverMode;
			}
			set
			{
				if(hoverMode!=value)
				{
					hoverMode=value;
					InvalidateLayout();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// With no border: Highlight hover gives SunkenLight3D in Standard style and Flat
		/// otherwise, and any other hover mode stays None. With a border set, Office2003 always
		/// uses Flat, other styles use the chosen style.
		/// </summary>
		private BorderStyle GetEffectiveBorderStyle()
		{
			if(borderStyle == BorderStyle.None)
			{
				if(hoverMode==HoverMode.Highlight)
				{
					if(this.VisualStyle==VisualStyle.Standard)
						return BorderStyle.SunkenLight3D;
					else
						return BorderStyle.Flat;
				}
				else
				{
					return borderStyle;
				}
			}
			else
			{
            	if (this.VisualStyle==VisualStyle.Office2003)
                {
                    return BorderStyle.Flat;
                }
                return this.BorderStyle;
			}
		}

		/// <summary>
		/// Applies the same rule as GetBorderWidth but stores the result in borderWidth.
		/// </summary>
		private void UpdateBorderWidth()
		{
			if(GetEffectiveBorderStyle() == BorderStyle.None)
			{
				borderWidth=0;
			}
			else
			{
				borderWidth=2;
			}
		}
		
		private bool autoSize=true;

		[
		Description("Indicates whether the height of the control automatically adjusts when the font assigned to the control is changed."),
		DefaultValue(true)
		]
		public new bool AutoSize
		{
			get
			{
				return autoSize;
			}
			set
			{
				if(autoSize!=value)
				{
					autoSize=value;
					InvalidateLayout();
				}
			}
		}


		private bool showDropDown=true;

		[
		Description("Indicates wheter the drop-down button is showed."),
		DefaultValue(true)
		]
		public bool ShowDropDown
		{
			get
			{
				return showDropDown;
			}
			set
			{
				if(showDropDown!=value)
				{
					showDropDown=value;
					InvalidateLayout();
				}
			}
		}
		
		private bool showUpDown=false;

		[
		Description("Indicates whether an up-down control is used to adjust the date-time value."),
		DefaultValue(false)
		]
		public bool ShowUpDown
		{
			get
			{
				return showUpDown;
			}
			set
			{
				if(showUpDown!=value)
				{
					showUpDown=value;
					InvalidateLayout();
				}
			}
		}

		protected override void OnRightToLeftChanged(EventArgs e)
		{
			base.OnRightToLeftChanged (e);
			InvalidateLayout();
		}

		
		private Color flatBorderColor = SystemColors.ControlDark;

		[
		Description("The color of the border of the headers and the control when it´s border is Flat.")
		]
		public Color FlatBorderColor
		{
			get
			{
				return flatBorderColor;
			}
			set
			{
				if(value!=flatBorderColor)
				{
					flatBorderColor=value;
					// The cached pen is dropped so GetFlatBorderPen creates one in the new color
					// on next use.
					ReleaseFlatBorderPen();
					Invalidate();
				}
			}
		}

		public  void ResetFlatBorderColor()
		{
			FlatBorderColor=SystemColors.ControlDark;
		}

		public  bool ShouldSerializeFlatBorderColor()
		{
			return!flatBorderColor.Equals(SystemColors.ControlDark);
		}

		Pen flatBorderPen = null;

		private  Pen GetFlatBorderPen()
		{
			if(flatBorderPen==null)
			{
				flatBorderPen=new Pen(flatBorderColor);
			}
			return flatBorderPen;
		}

		private void ReleaseFlatBorderPen()
		{
			if(flatBorderPen!=null)
				{flatBorderPen.Dispose();flatBorderPen=null;}
		}
		
		[
		Description("Represents the style used to draw the buttons in the CalendarCombo and drop-down Calendar controls."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ControlStyle ButtonsStyle
		{
			get
			{
				return buttonsStyle;
			}
		}

		private ThemedArea themedAreas=ThemedArea.All;

		[
		Description("Specifies which parts of the CalendarCombo will be drawn using Windows XP Visual Styles."),
		DefaultValue(typeof(ThemedArea),"All"),
		Editor(typeof(FlagsEnumEditor),typeof(UITypeEditor)),
		TypeConverter(typeof(FlagsEnumConverter))
		]
		public ThemedArea ThemedAreas
		{
			get
			{
				return themedAreas;
			}
			set
			{
				if(themedAreas!=value)
				{
					themedAreas=value;
					// The calendar's theming follows the DropDownCalendar flag, evaluated with the
					// current useThemes value.
					calendar.SetThemed(IsThemed(ThemedArea.DropDownCalendar));
					InvalidateLayout();
				}
			}
		}

		internal bool IsThemed(ThemedArea a)
		{
			if(!useThemes)
			{
				return false;
			}
			else
			{
				// A part is themed only when theming is active and its flag is set in ThemedAreas.
				return !((themedAreas & a)==0);
			}
		}
		
		private bool isChecked=true;

		[
		Bindable(true),
		Description("Indicates whether the Value property has been set with a valid date-time value and the displayed value is able to be updated."),
		DefaultValue(true)
		]
		public bool Checked
		{
			get
			{
				return isChecked;
			}
			set
			{
				if(isChecked!=value)
				{
					isChecked=value;
					// Checking selects the first editable part, and unchecking clears the
					// selection, which commits any typed input first.
					if(value)
					{
						SelectFirstElement();
					}
					else
					{
						SetCurrentElement(null);
					}
					Invalidate();
					OnCheckedChanged(EventArgs.Empty);
				}
			}
		}
		[
		Description("Event fired when the Checked property changes")
		]
		public event EventHandler CheckedChanged;

		protected virtual void OnCheckedChanged(EventArgs e)
		{
			if(CheckedChanged!=null)
				CheckedChanged(this,e);
		}

		private bool showCheckBox=false;

		[
		Description("Indicates whether a check box is displayed to the left of the selected date."),
		DefaultValue(false)
		]
		public bool ShowCheckBox
		{
			get
			{
				return showCheckBox;
			}
			set
			{
				if(showCheckBox!=value)
				{
					showCheckBox=value;
					InvalidateLayout();
				}
			}
		}

		private bool nullable=false;

		[
		Description("Indicates whether the CalendarCombo control can accept null values."),
		DefaultValue(false)
		]
		public bool Nullable
		{
			get{return nullable;}
			set
			{
				if(value!=nullable)
				{
					nullable=value;
					calendar.SetNullable(value);
				}
			}
		}

		private int dropDownColumns=1;

		[
		Description("Spcefies the number of columns for the DropDownCalendar"),
		DefaultValue(1)
		]
		public int DropDownColumns
		{
			get
			{
				return dropDownColumns;
			}
			set
			{
				// Negative counts throw; zero is accepted and passed on to the calendar as given.
				if(value<0)
				{
					throw new System.InvalidOperationException();
				}
				dropDownColumns=value;
			}
		}

		private int dropDownRows=1;
		[
		Description("Spcefies the number of rows for the DropDownCalendar"),
		DefaultValue(1)
		]
		public int DropDownRows
		{
			get
			{
				return dropDownRows;
			}
			set
			{
				if(value<0)
				{
					throw new System.InvalidOperationException();
				}
				dropDownRows=value;
			}
		}
		#endregion CalendarCombo Styles & Visual Management

		#region Public Properties
		[
		DefaultValue(""),
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public override string Text
		{
			get
			{
				// In free style the text box content is returned as typed, even before it is
				// parsed.
				if(textBox != null)
				{
					return textBox.Text;
				}
				else
				{
					if(isNullDate)
						return "";
					
					return currentValue.ToString(GetFormatString(), Application.CurrentCulture.DateTimeFormat);
				}
			}

			set
			{
				// An empty string marks the date null directly; no value change events are raised.
				// Non-empty text tries the display format first, and a failure of the lenient
				// parse propagates out of the setter.
				if(value=="")
				{
					isNullDate=true;
					UpdateTextBoxText();
					Invalidate();
				}
				else
				{
					try
					{
						// Assignment goes through BindableValue, so a date equal to NullValue
						// makes the control null and a date equal to the current value changes
						// nothing.
						BindableValue=DateTime.ParseExact(value,GetFormatString(),System.Windows.Forms.Application.CurrentCulture.DateTimeFormat);
					}
					catch{BindableValue=DateTime.Parse(value);}
				}
			}
		}
		#endregion Public Properties

		#region Public Events

		#region BindableValueChanged
		[
		Description("Event fired when the BindableValue property changes")
		]
		public event System.EventHandler BindableValueChanged;

		protected virtual void OnBindableValueChanged(EventArgs e)
		{
			if(this.BindableValueChanged!=null)
				this.BindableValueChanged(this,e);
		}
		#endregion BindableValueChanged

		#region TodayButtonClicked
		[
		Description("Event fired when the TodayButton is clicked.")
		]
		public event System.EventHandler TodayButtonClick;

		protected virtual void OnTodayButtonClick(EventArgs e)
		{
			if(this.TodayButtonClick!=null)
				this.TodayButtonClick(this,e);
		}
		#endregion TodayButtonClicked

		#region NoneButtonClicked
		[
		Description("Event fired when the NoneButton is clicked.")
		]
		public event System.EventHandler NoneButtonClick;

		protected virtual void OnNoneButtonClick(EventArgs e)
		{
			if(this.NoneButtonClick!=null)
				this.NoneButtonClick(this,e);
		}
		#endregion NoneButtonClicked

		#region ValueChanged
		[
		Description("Event fired when the Value property changes")
		]
		public event System.EventHandler ValueChanged;
		
		protected virtual void OnValueChanged(EventArgs e)
		{
            if (ValueChanged != null)
            {
                ValueChanged(this, e);
            }
		}
		#endregion ValueChanged
		#endregion Public Events

		#region Context Menu Management
		protected override void OnSystemColorsChanged(EventArgs e)
		{
			base.OnSystemColorsChanged (e);
			this.DropDownCalendar.RefreshSystemColors();
			this.controlStyle.ResetSystemColors();
			this.buttonsStyle.ResetSystemColors();
		}
		#endregion
		
		#region OnDroppingDown/UnDropping
		private void DropCalendar(bool focus)
		{
			// A hidden control does not open the calendar.
			if(!Visible )
			{
				return;
			}
			Rectangle c=ClientRectangle;
			c.Location=PointToScreen(c.Location);
			// The calendar starts on the current date unless the bound value is DBNull or equals
			// NullValue; in that case today is shown with the null choice selected.
			if(BindableValue!=DBNull.Value && PaintHelper.Compare(BindableValue,NullValue,null,Application.CurrentCulture)!=0)
			{
				try
				{
					calendar.SetNullSelected(false);
					// Errors while selecting the date in the calendar are ignored, and the
					// calendar keeps its previous selection.
					calendar.SelectedDate = Value;
				}
				catch{}
			}
			else
			{
				calendar.SelectedDate = DateTime.Today;
				calendar.SetNullSelected(true);
			}
			if(!IsNullDate)
			{
				calendar.FirstMonth=Value;
			}
			else
			{
				calendar.FirstMonth=DateTime.Today;
			}
			
			// DroppingDown runs after the calendar has been prepared but before any drop state
			// changes, so cancelling leaves the combo closed.
			CancelEventArgs e=new CancelEventArgs();
			OnDroppingDown(e);
			if(e.Cancel)
			{
				return;
			}
		
			droppedDown=true;
			if(dropDownButton!=null)
			{
				dropDownButton.Pressed = true;
			}
			OnDropDown(EventArgs.Empty);
			// The calendar is positioned from the control's client rectangle in screen
			// coordinates.
			calendar.Drop(c,this, dropDownColumns , dropDownRows);
			PaintHelper.ActivateDropDown(calendar,focus);
		}

		internal void RaiseTodayButtonClick()
		{
			OnTodayButtonClick(new EventArgs());
		}

		internal void RaiseNoneButtonClick()
		{
			OnNoneButtonClick(new EventArgs());
		}
		#endregion OnDroppingDown

        #region DropDown Management
		
		[
		Description("Event fired when the drop-down Calendar is shown.")
		]
		public event EventHandler DropDown;
		
		protected virtual void OnDropDown(EventArgs e)
		{
			if(DropDown!=null)
			{
				DropDown(this,e);
			}
		}

		/// <summary>
		/// DroppingDown and Parse handlers are stored in the base Events list under these static
		/// keys instead of in delegate fields.
		/// </summary>
		private static readonly object droppingDownEvent=new object();

		[
		Description("Event fired when the DropDownCalendar is about to be displayed.")
		]
		public event CancelEventHandler DroppingDown
		{
			
			add
			{base.Events.AddHandler(droppingDownEvent,value);}
			remove
			{
				base.Events.RemoveHandler(droppingDownEvent,value);
			}
		}
		
		protected virtual void OnDroppingDown(CancelEventArgs e)
		{
			CancelEventHandler cHandler=(CancelEventHandler) Events[droppingDownEvent];
			if(cHandler!=null)
			{
				cHandler(this,e);
			}
		}
		
		private static readonly object parseEvent=new object();
		
		public event ParseEventHandler Parse
		{
			add
			{
				Events.AddHandler(parseEvent,value);
			}
			remove
			{
				Events.RemoveHandler(parseEvent,value);
			}
		}
		
		protected virtual void OnParse(ParseEventArgs e)
		{
			ParseEventHandler cHandler=(ParseEventHandler) Events[parseEvent];
			if(cHandler!=null)
				cHandler(this,e);
		}



		/// <summary>
		/// The calendar reports its closing here, with cancel telling whether its selection should
		/// be committed.
		/// </summary>
		void IDropDownOwner.OnDropListHide(bool cancel)
		{
			CloseCalendar(cancel);
		}

		
		[
		Description("Event fired when the drop-down calendar is dismissed and disappears.")
		]
		public event EventHandler CloseUp;

		protected virtual void OnCloseUp(EventArgs e)
		{
			if(CloseUp!=null)
			{
				CloseUp(this,e);
			}
		}
		private bool droppedDown = false;
		[
		Browsable(false),
		DefaultValue(false)
		]
		public bool DroppedDown
		{
			get
			{
				return droppedDown;
			}
			set
			{
				if(droppedDown!=value)
				{
					droppedDown=value;
					if(dropDownButton!=null)
					{
						dropDownButton.Pressed = value;
					}
					// Setting this opens the calendar with focus, or closes it with cancel set, so
					// closing by code never commits the calendar's selection.
					if(value)
					{
						DropCalendar(true);
					}
					else
					{
						CloseCalendar(true);
					}
				}
			}
		}

		private void CloseCalendar(bool cancel)
		{
			if(calendar!=null)
			{
				calendar.UnDrop(cancel);
			}
			if(DroppedDown)
			{
				droppedDown=false;
				if(dropDownButton!=null)
				{
					dropDownButton.Pressed = false;
				}
			}
			SetPressedButton(null);
			// On commit the calendar's null state is adopted first; a non-null pick takes the day
			// from the calendar and keeps the hour, minute and second, so a pick made while the
			// value is 14:30:15 stores that day at 14:30:15 and drops any milliseconds.
			if(!cancel)
			{
				int kSec=0;
				int kMin=0;
				int kHour=0;
				IsNullDate = calendar.IsNullSelected();
				if(isNullDate==false)
				{
					kSec=currentValue.Second;
					kMin=currentValue.Minute;
					kHour=currentValue.Hour;
					Value=new DateTime(calendar.SelectedDate.Year,calendar.SelectedDate.Month,calendar.SelectedDate.Day,kHour,kMin,kSec);
				}
				if(textBox!=null)
				{
					textBox.SelectAll();
				}
			}
			// CloseUp fires for both committed and cancelled closes.
			OnCloseUp(EventArgs.Empty);
			return;
		}
		#endregion DropDown Management
	
        #region TextBox Take Account
        protected override bool ProcessDialogKey(Keys keyData)
        {
			// While the calendar is open, keys go to it first, and those it does not consume go
			// straight to the base handling, skipping the shortcuts below.
			if(DroppedDown)
			{
				if(calendar.ProcessDropDownKey(keyData))
				{
					return true;
				}
			}
			else
			switch(keyData)
			{
				case Keys.Escape:
					if(DroppedDown)
					{
						
						CloseCalendar(false);
						return true;
					}
					break;
				case Keys.F4:
				case Keys.Alt|Keys.Down:
					// F4 and Alt+Down work only when the drop-down button is shown and the control
					// is editable.
					if(ShowDropDown && ReadOnly == false)
					{
						
						if(DroppedDown)
						{
							CloseCalendar(false);
						}
						else
						{
							DropCalendar(true);
						}
						return true;
					}
					break;
				case Keys.Enter:
					// Enter reparses and reformats free-style text, or commits the selected masked
					// part, and then still reaches the base handling.
					if(textBox != null && this.EditStyle == EditStyle.Free)
					{
						ParseText();
						UpdateTextBoxText();
					}
					else
					{
						SetCurrentElement(null);
					}
					break;
				case Keys.Control|Keys.V:
					IDataObject iob;
					iob = Clipboard.GetDataObject();
					bool isProcessed=false;
					// A DateTime clipboard format is preferred over text; unparsable text is
					// ignored, and the key is consumed either way.
					if(iob!=null && !ReadOnly)
					{
						if(iob.GetDataPresent(typeof(DateTime)))
						{
							Value = (DateTime)iob.GetData(typeof(DateTime));
							isProcessed=true;
						}
						if(!isProcessed && iob.GetDataPresent(typeof(string)))
						{
							string s = (string)iob.GetData(typeof(string));
							try
							{
								Value = DateTime.Parse(s,System.Windows.Forms.Application.CurrentCulture.DateTimeFormat);
							}
							catch
							{}
						}
					}
					return true;
				case Keys.Control|Keys.C:
						// Both a DateTime and its display text go on the clipboard; the check
						// compares only against DBNull, which is what BindableValue returns for a
						// null date when no NullValue is set.
						if(this.BindableValue != DBNull.Value)
						{
							IDataObject _OldClipboard = new DataObject();
							_OldClipboard.SetData(typeof(System.DateTime),currentValue);
							_OldClipboard.SetData(typeof(string),currentValue.ToString(GetFormatString(), Application.CurrentCulture));
							Clipboard.SetDataObject(_OldClipboard);
						}
					return true;
				// Cut copies like Ctrl+C and then, when editable and nullable, clears the date
				// through BindableValue.
				case Keys.Control|Keys.X:
					if(this.BindableValue != DBNull.Value)
					{
						IDataObject _OldClipboard = new DataObject();
						_OldClipboard.SetData(typeof(System.DateTime),currentValue);
						_OldClipboard.SetData(typeof(string),currentValue.ToString(GetFormatString(), Application.CurrentCulture));
						Clipboard.SetDataObject(_OldClipboard);
						if(!ReadOnly && nullable)
							BindableValue = DBNull.Value;
					}
					return true;
			}
            return base.ProcessDialogKey(keyData);
        }
        #endregion TextBox Take Account

        #region Calendar Reference
		[
		Editor(typeof(DropDownEditor),typeof(UITypeEditor)),
		Description("The drop-down Calendar control associated with this CalendarCombo control."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		
		public Calendar DropDownCalendar
		{
			get{return calendar;}
		}
		#endregion Calendar Reference

		#region TodayButton & NoneButton Properties
		[
		Description("The text displayed in the Today button."),
		Localizable(true),
		DefaultValue("Today")
		]
		public string TodayButtonText
		{
			get
			{
				return calendar.GetTodayButtonText();
			}
			set
			{
				calendar.SetTodayButtonText(value);
			}
		}

		[
		Description("The text displayed in the Null button."),
		Localizable(true),
		DefaultValue("None")
		]
		public string NullButtonText
		{
			get
			{
				return calendar.GetNullButtonText();
			}
			set
			{
				calendar.SetNullButtonText(value);
			}
		}
		#endregion TodayButton & NoneButton Properties
		
		#region VisualStyle Properties
		private VisualStyle visualStyle=VisualStyle.Standard;
		[
		Description("Specifies the the appearance for the control."),
		DefaultValue(VisualStyle.Standard)
		]
		public VisualStyle VisualStyle
		{
			get
			{
				return visualStyle;
			}
			set
			{
				if(!(Enum.IsDefined(typeof (VisualStyle),value)))
				{throw new InvalidEnumArgumentException();}
				// OfficeXP is stored as Standard, so reading VisualStyle after assigning OfficeXP
				// returns Standard.
				if(value==VisualStyle.OfficeXP)
				{
					value = VisualStyle.Standard;
				}
				if(visualStyle!=value)
				{
					visualStyle=value;
					controlStyle.VisualStyle = value;
					buttonsStyle.VisualStyle = value;
					InvalidateLayout();
					DropDownCalendar.VisualStyle = value;
					Invalidate();
				}
			}
		}
		#endregion VisualStyle Properties

		#region Navigation Properties
		/// <summary>
		/// One settings object holds the step sizes for every date part; Increment and Decrement
		/// take it and pick the step for their part.
		/// </summary>
		IncrementSettings increments=new IncrementSettings();

		[
		Description("Indicates the number of years to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(1)
		]
		public int YearIncrement
		{
			get
			{
				return increments.Years;
			}
			set
			{
				if(value<0)
					throw new System.ArgumentOutOfRangeException();
				increments.Years=value;
			}
		}

		[
		Description("Indicates the number of months to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(1)
		]
		public int MonthIncrement
		{
			get
			{
				return increments.Months;

			}
			set
			{

				// Months are limited to 0 through 11, days to 0 through 30, hours to 0 through 12,
				// minutes and seconds to 0 through 60; zero is allowed.
				if(value<0 || value>11)
					throw new System.ArgumentOutOfRangeException();
				increments.Months=value;
			}
		}

		[
		Description("Indicates the number of days to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(1)
		]
		public int DayIncrement
		{
			get
			{
				return increments.Days;

			}
			set
			{

				if(value<0 || value>30)
					throw new System.ArgumentOutOfRangeException();
				increments.Days=value;
			}
		}

		[
		Description("Indicates the number of hours to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(1)
		]
		public int HourIncrement
		{
			get
			{
				return increments.Hours;

			}
			set
			{

				if(value<0 || value>12)
					throw new System.ArgumentOutOfRangeException();
				increments.Hours=value;
			}
		}

		[
		Description("Indicates the number of minutes to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(5)
		]
		public int MinuteIncrement
		{
			get
			{
				return increments.Minutes;

			}
			set
			{

				if(value<0 || value>60)
					throw new System.ArgumentOutOfRangeException();
				increments.Minutes=value;
			}
		}

		[
		Description("Indicates the number of seconds to increase/decrease when the user clicks on the up-down buttons."),
		DefaultValue(5)
		]
		public int SecondIncrement
		{
			get
			{
				return increments.Seconds;

			}
			set
			{

				if(value<0 || value>60)
					throw new System.ArgumentOutOfRangeException();
				increments.Seconds=value;
			}
		}

		private void ScrollWheel(int a)
		{
			// While the calendar is open, a negative wheel count shows the next month and a
			// positive one the previous month; the count's size is not used, only its sign.
			if(droppedDown)
			{
				if (calendar!=null)
				{
					if(a < 0)
						calendar.FirstMonth = calendar.FirstMonth.AddMonths(1);
					else
						calendar.FirstMonth = calendar.FirstMonth.AddMonths(-1);
				}
			}
			else if(!ReadOnly && currentElement!=null)
			{
				if(a<0)
				{
					Value=currentElement.Decrement(currentValue, increments, MinDate);
					return;
				}
				Value=currentElement.Increment(currentValue, increments, MaxDate);
			}
		}

		#endregion Navigation Properties

		#region Message Managemente for Wheel
		protected override void WndProc(ref System.Windows.Forms.Message msg)
		{
			// Dispatcher for MouseWheel Event
			if (msg.Msg==522)
			{
				// The signed high word of WParam is divided by 120: a high word of 0xFF88 reads as
				// -120 and gives -1, while one of 0x0078 gives 1; the message is not passed on to
				// the base WndProc.
				int w=((short)(((long)msg.WParam >> 16) & 0xFFFF))/120;
				ScrollWheel(w);
			}
			else
				base.WndProc(ref msg);
		}
		#endregion Wheel Managemente
		#region Button Declaration
		[
		Description("Indicates whether the today button is showed."),
		DefaultValue(true)
		]
		public bool ShowTodayButton
		{
			get
			{
				return calendar.GetShowTodayButton();
			}
			set
			{
				calendar.SetShowTodayButton(value);
			}
		}

		[
		Description("Indicates whether the null button is showed."),
		DefaultValue(false)
		]
		public bool ShowNullButton
		{
			get
			{
				return calendar.GetShowNullButton();
			}
			set
			{
				calendar.SetShowNullButton(value);
			}
		}

		#endregion Button Declaration
		#region EditMode
		private EditStyle editStyle = EditStyle.Masked;
		
		[
		Description("Specifies the edition style for the control."),
		DefaultValue(EditStyle.Masked)
		]
		public EditStyle EditStyle
		{
			get{return editStyle;}
			set
			{
				if(editStyle!=value)
				{
					editStyle=value;
					// The text box exists only in free style, so switching styles creates or
					// removes it.
					UpdateEditStyle();
				}

			}
		}
		#endregion EditMode

		#region TextBox Configuration

		System.Windows.Forms.TextBox textBox;
		[
		Browsable(false)
		]
		public TextBox TextBox
		{
			get{return textBox;}
		}
		bool readOnly=false;
		[
		Description("Indicates whether the contents of the control can be changed."),
		DefaultValue(false)
		]
		public bool ReadOnly
		{
			get{return readOnly;}
			set
			{
				// ReadOnly also blocks key editing, pasting, clearing and button presses in the
				// combo itself, not only the text box.
				readOnly=value;
				if(textBox != null)
				{
					textBox.ReadOnly = value;
				}
			}
		}

		bool forwarding=false;
		private void UpdateEditStyle()
		{
			if(editStyle == EditStyle.Masked)
			{
				RemoveTextBox();
				// In masked style the control takes focus itself; in free style it is made
				// non-selectable so focus goes to the text box.
				SetStyle(ControlStyles.Selectable,true);
			}
			else
			{
				CreateTextBox();
				SetStyle(ControlStyles.Selectable,false);
			}
		}
		private void RemoveTextBox()
		{
			if(textBox != null)
			{
				DetachTextBoxEvents();
				// When the text box has focus, the field is cleared and focus moved to the control
				// before disposal, so focus handlers running meanwhile see no text box.
				if(textBox.ContainsFocus == true)
				{
					System.Windows.Forms.TextBox jtm=textBox;
					textBox = null;
					PaintHelper.SetFocus(this);
					jtm.Dispose();
				}
				else
				{
					textBox.Dispose();
					textBox = null;
				}
			}
		}

		public override System.Windows.Forms.ContextMenu ContextMenu
		{
			get{return base.ContextMenu;}
			set
			{
				base.ContextMenu=value;
				if(textBox != null)
					textBox.ContextMenu = value;
			}
		}

		private void CreateTextBox()
		{
			if(textBox == null)
			{
				textBox = new System.Windows.Forms.TextBox();
				textBox.ContextMenu = this.ContextMenu;
				// The text box stays hidden in design mode; the free-style text is then only
				// painted by OnPaint.
				textBox.Visible = !DesignMode;
				textBox.BackColor = this.BackColor;
				textBox.ForeColor = this.ForeColor;
				textBox.ReadOnly = this.readOnly;
				// The text box is borderless because the combo draws its own border around it.
				textBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
				UpdateTextBoxText();
				AttachTextBoxEvents();
				this.Controls.Add(this.textBox);
				InvalidateLayout();
			}
		}

		private void AttachTextBoxEvents()
		{
			this.textBox.GotFocus += new EventHandler(TextBoxGotFocus);
			this.textBox.LostFocus += new EventHandler(TextBoxLostFocus);
			this.textBox.KeyDown+= new KeyEventHandler(TextBoxKeyDown);
			this.textBox.KeyUp += new KeyEventHandler(TextBoxKeyUp);
			this.textBox.KeyPress+= new KeyPressEventHandler(TextBoxKeyPress);
			this.textBox.MouseDown+= new MouseEventHandler(TextBoxMouseDown);
			this.textBox.MouseUp+= new MouseEventHandler(TextBoxMouseUp);
			this.textBox.MouseMove+= new MouseEventHandler(TextBoxMouseMove);
			this.textBox.TextChanged += new EventHandler(TextBoxTextChanged);
			this.textBox.Click+=new EventHandler(TextBoxClick);
			this.textBox.DoubleClick+=new EventHandler(TextBoxDoubleClick);
		}

		private void DetachTextBoxEvents()
		{
			this.textBox.GotFocus -= new EventHandler(TextBoxGotFocus);
			this.textBox.LostFocus -= new EventHandler(TextBoxLostFocus);
			this.textBox.KeyDown -= new KeyEventHandler(TextBoxKeyDown);
			this.textBox.KeyUp -= new KeyEventHandler(TextBoxKeyUp);
			this.textBox.KeyPress -= new KeyPressEventHandler(TextBoxKeyPress);
			this.textBox.MouseDown -= new MouseEventHandler(TextBoxMouseDown);
			this.textBox.MouseUp-= new MouseEventHandler(TextBoxMouseUp);
			this.textBox.MouseMove -= new MouseEventHandler(TextBoxMouseMove);
			this.textBox.TextChanged -= new EventHandler(TextBoxTextChanged);
		}

		private void TextBoxClick(object sender,EventArgs e)
		{
			base.OnClick(e);
		}
		private void TextBoxDoubleClick(object sender, System.EventArgs e)
		{
			base.OnDoubleClick(e);
		}
		private void TextBoxTextChanged(object sender, System.EventArgs e)
		{
			// forwarding marks events replayed from the text box so the control's overrides skip
			// masked-part editing and button handling.
			forwarding = true;
			this.OnTextChanged(e);
			forwarding = false;
		}

		private void TextBoxKeyDown(object sender ,KeyEventArgs e)
		{
			forwarding = true;
			this.OnKeyDown(e);
			// A key the control did not handle while the calendar is open is offered to the
			// calendar.
			if(e.Handled == false && droppedDown && calendar.ProcessDropDownKey(e.KeyData))
			{
				e.Handled=true;
			}
			forwarding = false;

		}
		private void TextBoxKeyUp(object sender ,KeyEventArgs e)
		{
			forwarding = true;
			this.OnKeyUp(e);
			forwarding = false;
		}
		private void TextBoxKeyPress(object sender, KeyPressEventArgs e)
		{
			forwarding = true;
			this.OnKeyPress(e);
			forwarding = false;
		}
		private void TextBoxMouseDown(object sender, MouseEventArgs e)
		{
			forwarding = true;
			// The pointer position is taken from the cursor and converted to control coordinates,
			// since the text box reports coordinates relative to itself.
			Point location = System.Windows.Forms.Cursor.Position;
			location = this.PointToClient(location);
			MouseEventArgs args1 = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta );
			
			this.OnMouseDown(args1);
			forwarding = false;
		}
		private void TextBoxMouseUp(object sender, MouseEventArgs e)
		{
			forwarding = true;
			Point location = System.Windows.Forms.Cursor.Position;
			location = this.PointToClient(location);
			MouseEventArgs args1 = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta );
			this.OnMouseUp(args1);
			forwarding = false;
		}
		private void TextBoxMouseMove(object sender, MouseEventArgs e)
		{
			forwarding = true;
			Point location = System.Windows.Forms.Cursor.Position;
			location = this.PointToClient(location);
			MouseEventArgs args1 = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta );
			this.OnMouseMove(args1);
			forwarding = false;
		}
		bool focusingTextBox = false;

		private void TextBoxGotFocus(object sender, EventArgs e)
		{
			// Focusing the text box selects all of its text, whether the user or OnGotFocus moved
			// focus there.
			this.textBox.SelectAll();
			if(focusingTextBox == false)
				this.OnGotFocus(e);
		}
		private void TextBoxLostFocus(object sender, EventArgs e)
		{
			// Leaving the text box commits the text and rewrites it in the display format; the
			// control's own LostFocus runs only when focus left the control entirely.
			ParseText();
			UpdateTextBoxText();

			if(this.ContainsFocus == false)
				this.OnLostFocus(e);
		}
		#endregion TextBox Configuration

		#region IControlStyleOwner Members

		Pen IControlStyleOwner.FlatBorderPen
		{
			get{return this.GetFlatBorderPen();}
		}

		CalendarCombo IControlStyleOwner.CalendarCombo 
		{
			get { return this; }
		}

		void IControlStyleOwner.OnControlStyleChanged()
		{
			// Any style change re-runs layout, since button style can affect bounds and drawing.
			InvalidateLayout();
		}

		#endregion IControlStyleOwner Members
    }
}
