using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Diagnostics;
using System.Windows.Forms;
using System.ComponentModel;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// Provides a user interface for editing a
	/// <see cref="Janus.Windows.TimeLine.TimeLineFilterCondition"/>.
	/// The row gathers the fields of a given TimeLine and lets the user
	/// choose the field, the condition operator and the values of the
	/// condition. Composite conditions are shown as nested rows.
	/// </summary>
	internal partial class FilterRow : UserControl 
	{
		#region --- private members

		/// <summary>
		/// A Label for displaying a Field descriptor.
		/// </summary>
		private Label label0;
		/// <summary>
		/// A ComboBox for listing the fields of the target TimeLine.
		/// The field selected is the field of the condition.
		/// </summary>
		private ComboBox comboBox0;
		/// <summary>
		/// A combo box for displaying the list of ConditionOperator
		/// values.
		/// </summary>
		private ComboBox comboBox1;
		/// <summary>
		/// A user interface for writing the Value1 parameter of a
		/// TimeLineFilterCondition.
		/// </summary>
		private TextBox textBox0;
		/// <summary>
		/// A label for displaying the "AND" statement.
		/// </summary>
		private Label label1;
		/// <summary>
		/// A user interface for writing the Value2 parameter of a
		/// TimeLineFilterCondition.
		/// </summary>
		private TextBox textBox1;
		/// <summary>
		/// A combo box for displaying the fields of the bound TimeLine.
		/// The selected item becomes the ValueField1
		/// of the TimeLineFilterCondition.
		/// </summary>
		private ComboBox comboBox2;
		/// <summary>
		/// A combo box for displaying the fields of the bound TimeLine.
		/// The selected item becomes the ValueField2
		/// of the TimeLineFilterCondition.
		/// </summary>
		private ComboBox comboBox3;
		/// <summary>
		/// A UI control for choosing whether the second value is
		/// written as text or taken from a field.
		/// </summary>
		private FilterComboBox comboBox5;
		/// <summary>
		/// A UI control for displaying the Negation of the
		/// current TimeLineFilterCondition.
		/// </summary>
		private FilterComboBox comboBox6;
		/// <summary>
		/// A UI control for choosing whether the first value is
		/// written as text or taken from a field.
		/// </summary>
		private FilterComboBox comboBox4;

		/// <summary>
		/// The container of the components.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// This field stores the value of the TimeLine property.
		/// </summary>
		private TimeLine _TimeLine;

		/// <summary>
		/// The filter that this UI control is associated with.
		/// </summary>
		private TimeLineFilterCondition _FilterCondition;

		private PropertyDescriptor flat = null;
		private string _DisplayMember = null;

		/// <summary>
		/// The minimum height of this control.
		/// </summary>
		private Size min_height;
		/// <summary>
		/// Stores the value of the NegationVisible property.
		/// </summary>
		private bool show_negation = true;
		/// <summary>
		/// Tells whether changes are reported; false while the row is being filled.
		/// </summary>
		private bool update_expression = true;
		private bool _SelectedCondition = false;

		public event System.EventHandler FilterChanged;
		public event System.EventHandler SelectedFilterConditionChanged;
		public event System.EventHandler ActiveControlChanged;
		#endregion

		/// <summary>
		/// Initializes a new instance of the filter row. Invokes
		/// the InitializeComponent method to initialize the UI components.
		/// </summary>
		public FilterRow()
		{
			this.InitializeComponent();

			comboBox4.SetItems(new object[] {FilterRowTexts.Conditional, FilterRowTexts.Value});
			comboBox6.SetItems(new object[] {FilterRowTexts.EmptyString, FilterRowTexts.NoNegation});
			comboBox5.SetItems(new object[] {FilterRowTexts.Conditional, FilterRowTexts.Value});

			FillListControls();
			FillFilterRow();

			this.SetStyle(ControlStyles.SupportsTransparentBackColor, false);
			this.SetStyle(ControlStyles.UserPaint, true);
			this.SetStyle(ControlStyles.DoubleBuffer, true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

			// The toggle combos get a font one point smaller than the row's font.
			Font font = new Font(this.Font.Name, this.Font.Size - 1);
			
			comboBox4.Font = font;
			comboBox5.Font = font;
			comboBox6.Font = font;

			// ---------------------------------------------------------
			// -- Registering the GotFocus event of every control -------
			// The event handler raises the ActiveControlChanged event.
			// ---------------------------------------------------------
			foreach (Control c in Controls)
			{
				// Only controls present now are hooked; logical combos hook themselves in
				// GetLogicalCombo, and child rows forward the event through ActiveControlChanged.
				c.GotFocus += new EventHandler(Child_GotFocus);
			}
			this.GotFocus += new EventHandler(Child_GotFocus);
		}

		/// <summary>
		/// Disposes off the components if it needs to.
		/// </summary>
		/// <param name="_disposing">Whether we are disposing off
		/// the object, or being called from the finalizer.</param>
		protected override void Dispose (bool _disposing)
		{
			if ( _disposing && components != null ) 
			{
				components.Dispose ();
			}
			base.Dispose (_disposing);
		}

		/// <summary>
		/// Raises the MouseDown event.
		/// </summary>
		/// <param name="e">A MouseEventArgs containing the event data.</param>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			// Clicking an empty part of the row focuses it, which enters the row and makes it the
			// selected one.
			this.Focus();
		}

		protected override void OnPaint(PaintEventArgs e)
		{

			Rectangle rect;
			if (textBox0.Visible)
			{
				#region --- Draw Focus Rectangle
				rect = textBox0.Bounds;
				rect.Inflate(3, 2);
				if (! textBox0.Enabled)
				{
					e.Graphics.FillRectangle(SystemBrushes.Control, rect);
				}
				Utilities.DrawRectangleBorder(e.Graphics, SystemPens.ControlDark, rect);
				#endregion
			}
			if (textBox1.Visible)
			{
				#region --- Draw Focus Rectangle
				rect = textBox1.Bounds;
				rect.Inflate(3, 2);
				if (! textBox1.Enabled)
				{
					e.Graphics.FillRectangle(SystemBrushes.Control, rect);
				}
				Utilities.DrawRectangleBorder(e.Graphics, SystemPens.ControlDark, rect);
				#endregion
			}

			// The brace is drawn right of the negation combo and spans the row's own height, not
			// its child rows.
			DrawBrace(e.Graphics, comboBox6.Bounds.Right + 8, this.ClientRectangle.Top + 1, 
				min_height.Height - 4, SystemPens.ControlDark);

			// The highlight frame covers only the row's own area, min_height, not the nested rows
			// below it.
			if (_SelectedCondition)
			{
				rect = this.ClientRectangle;
				rect.Size = min_height;
				Pen pen = SystemPens.Highlight;
				Utilities.DrawRectangleBorder(e.Graphics, pen, rect);
			}
		}

		// ========================================================
		// ------------------ public properties -------------------

		/// <summary>
		/// The filter condition that this UI control represents.
		/// </summary>
		public TimeLineFilterCondition FilterCondition
		{
			get
			{
				return this._FilterCondition;
			}
			set
			{
				this._FilterCondition = value;
				FillFilterRow();
				if (value != null)
				{
					if (value.ownerCollection == null)
					{
						// A top condition (in no collection) becomes the selected row as soon
						// as it is shown.
						this.CurrentSelected = true;
					}
				}
				else
				{
					// The flag is cleared directly rather than through CurrentSelected, so no
					// other row is touched and no event is raised.
					this._SelectedCondition = false;
				}
				this.OnFilterChanged(System.EventArgs.Empty);
			}
		}

		/// <summary>
		/// Gets or sets the TimeLine whose fields are listed.
		/// </summary>
		/// <value>A TimeLine.</value>
		public TimeLine TimeLine
		{
			get
			{
				return this._TimeLine;
			}
			set
			{
				if (this._TimeLine != value)
				{
					this._TimeLine = value;
					BindFields();
				}
			}
		}

		/// <summary>
		/// Gets the currently active control in the UI.
		/// </summary>
		/// <returns>The active control.</returns>
		public Control GetActiveControl()
		{
			if (this.ActiveControl == null)
			{
				// With no active control here the focus is in a nested row; that row's active
				// control is returned, or this row when none is focused.
				FilterRow fr = (FilterRow) GetFocusedChild();
				if (fr == null)
				{
					return this;
				}
				return fr.ActiveControl;
			}
			return this.ActiveControl;
		}

		/// <summary>
		/// Gets or sets the name of the field property with which
		/// the UI component is going to fill the comboboxes.
		/// The actual value chosen by the UI component is
		/// the Field that the combo box is bound to. 
		/// </summary>
		public string DisplayMember
		{
			get
			{
				return this._DisplayMember;
			}
			set
			{
				if (this._DisplayMember != value)
				{
					this._DisplayMember = value;
					if (_DisplayMember == null || _DisplayMember == FilterRowTexts.EmptyString)
					{
						flat = null;
					}
					else
					{
						// The lookup ignores case; if no property matches, flat is null and the
						// default captions are used.
						flat = TypeDescriptor.GetProperties(typeof(TimeLineField)).Find(value, true);
					}
					this.BindFields();
				}
			}
		}

		// --- public properties --------------------------
		// ======================================================

		// ==============================================
		// ------ private methods -----------------------

		/// <summary>
		/// Binds the field combo boxes to the fields of the TimeLine
		/// and shows the current filter condition again.
		/// </summary>
		private void BindFields()
		{
			update_expression = false;
			comboBox0.DataSource = null;
			comboBox2.DataSource = null;
			comboBox3.DataSource = null;
			if (_TimeLine != null)
			{
				Fill(comboBox0, _TimeLine.Fields);
				Fill(comboBox2, _TimeLine.Fields);
				Fill(comboBox3, _TimeLine.Fields);
			}
			FillFilterRow();
		}

		/// <summary>
		/// Enables the child controls only when both a TimeLine and
		/// a filter condition are present.
		/// </summary>
		private void UpdateEnabled()
		{
			bool enabled = _TimeLine != null && _FilterCondition != null;
			EnableControls(Controls, enabled);
			Invalidate();
		}

		/// <summary>
		/// Enables or disables the given controls and all their children.
		/// </summary>
		/// <param name="controls">The controls to change.</param>
		/// <param name="enabled">Whether the controls are enabled.</param>
		private void EnableControls(Control.ControlCollection controls, bool enabled)
		{
			foreach (Control c in controls)
			{
				c.Enabled = enabled;
				EnableControls(c.Controls, enabled);
			}
		}

		/// <summary>
		/// Set the given items as a datasource to the given combobox
		/// after setting the display and value members appropriately.
		/// </summary>
		/// <param name="cb">The combo box to be populated.</param>
		/// <param name="fields">The source of items.</param>
		private void Fill(ComboBox cb, TimeLineFieldCollection fields)
		{
			// The handler is removed before the data source changes and added again after, so it
			// is attached exactly once however many times Fill runs; rebinding would otherwise
			// write a selection back into the condition.
			cb.SelectedValueChanged -= Value_Changed;
			if (cb != null && fields != null)
			{
				ArrayList a = new ArrayList();
				// The first entry has a null value and stands for no field, so SelectFirstItem
				// leaves the field unset.
				a.Add(new ObjectName(null, FilterRowTexts.EmptyArrayString));
				foreach (TimeLineField f in fields)
				{
					// Without a DisplayMember the caption comes from Utilities; otherwise it is the
					// named TimeLineField property, converted to a string.
					if (flat == null)
					{
						a.Add(new ObjectName(f, Utilities.GetObjectDisplayName(_TimeLine, f)));
					}
					else
					{
						a.Add(new ObjectName(f, 
							Convert.ToString(flat.GetValue(f))));
					}
				}
				cb.DataSource = a;
				cb.ValueMember = FilterRowTexts.EnumMember;
				cb.DisplayMember = FilterRowTexts.EnumDisplay;
			}
			cb.SelectedValueChanged += new
				System.EventHandler(this.Value_Changed);
		}

		/// <summary>
		/// This method set up the combobox that displays the possible
		/// values for the ConditionOperator values.
		/// </summary>
		private void FillListControls()
		{
			ArrayList arr = new ArrayList();
			arr.Add(new ObjectName(ConditionOperator.Equal, FilterRowTexts.EqualsSign));
			arr.Add(new ObjectName(ConditionOperator.NotEqual, FilterRowTexts.NotEqualsSign));
			arr.Add(new ObjectName(ConditionOperator.GreaterThan, FilterRowTexts.GreaterThan));
			arr.Add(new ObjectName(ConditionOperator.LessThan, FilterRowTexts.LessThan));
			arr.Add(new ObjectName(ConditionOperator.GreaterThanOrEqualTo,
				FilterRowTexts.GreaterThanOrEqualTo));
			arr.Add(new ObjectName(ConditionOperator.LessThanOrEqualTo,
				FilterRowTexts.LessThanOrEqualTo));
			arr.Add(new ObjectName(ConditionOperator.Between, FilterRowTexts.Between));
			arr.Add(new ObjectName(ConditionOperator.NotBetween, FilterRowTexts.NotBetween));
			arr.Add(new ObjectName(ConditionOperator.Contains, FilterRowTexts.Contains));
			arr.Add(new ObjectName(ConditionOperator.NotContains, FilterRowTexts.DoesNotContain));
			arr.Add(new ObjectName(ConditionOperator.BeginsWith, FilterRowTexts.BeginsWith));
			arr.Add(new ObjectName(ConditionOperator.EndsWith, FilterRowTexts.EndsWith));
			arr.Add(new ObjectName(ConditionOperator.IsNull, FilterRowTexts.IsNull));
			arr.Add(new ObjectName(ConditionOperator.NotIsNull, FilterRowTexts.IsNotNull));
			arr.Add(new ObjectName(ConditionOperator.IsEmpty, FilterRowTexts.IsEmpty));
			arr.Add(new ObjectName(ConditionOperator.NotIsEmpty, FilterRowTexts.IsNotEmpty));
			comboBox1.DataSource = arr;
			comboBox1.ValueMember = FilterRowTexts.EnumMember;
			comboBox1.DisplayMember = FilterRowTexts.EnumDisplay;
		}

		/// <summary>
		/// Shows the values of the current filter condition in the controls.
		/// While filling, no change is reported.
		/// </summary>
		private void FillFilterRow()
		{
			// Suppress FilterChanged while the controls are filled; the selection and text setters
			// below raise their change handlers, which would otherwise report every step. The flag
			// is set back to true before Changed() so exactly one notification is sent at the end.
			update_expression = false;
			if (_FilterCondition != null)
			{
				SelectField(comboBox0, _FilterCondition.Field);
				comboBox1.SelectedValue = _FilterCondition.ConditionOperator;
				SelectField(comboBox2, _FilterCondition.ValueField1);
				SelectField(comboBox3, _FilterCondition.ValueField2);
				textBox0.Text = _FilterCondition.Value1 + FilterRowTexts.EmptyString;
				textBox1.Text = _FilterCondition.Value2 + FilterRowTexts.EmptyString;
				comboBox6.SetSelectedIndex(_FilterCondition.Negation ? 1 : 0);
			}
			else
			{
				try
				{
					comboBox4.SetSelectedIndex(0);
					SelectFirstItem(comboBox0);
					SelectFirstItem(comboBox2);
					SelectFirstItem(comboBox3);
					textBox0.Text = FilterRowTexts.EmptyString;
					textBox1.Text = FilterRowTexts.EmptyString;
					comboBox1.SelectedValue = -1;
					comboBox6.SetSelectedIndex(0);
				}
				catch (Exception ex)
				{
					MessageBox.Show(ex.ToString());
				}
			}
			// ProcessFilter must run before UpdateEnabled so the child rows and logical combo
			// boxes it adds are included when the controls are enabled or disabled.
			ProcessFilter();
			PerformLayout();
			UpdateEnabled();
			update_expression = true;
			Changed();
		}

		/// <summary>
		/// Selects the given field in the combo box, or the first
		/// item when no field is given.
		/// </summary>
		private static void SelectField(ComboBox cb, TimeLineField field)
		{
			if (field == null)
			{
				SelectFirstItem(cb);
			}
			else
			{
				cb.SelectedValue = field;
			}
		}

		/// <summary>
		/// Selects the first item of the combo box, if there is one.
		/// </summary>
		private static void SelectFirstItem(ComboBox cb)
		{
			cb.SelectedIndex = cb.Items.Count > 0 ? 0 : -1;
		}

		/// <summary>
		/// Finds the logical operator combo box of the given filter.
		/// </summary>
		private FilterComboBox GetUIC(TimeLineFilterCondition filter)
		{
			foreach (Control c in Controls)
			{
				if (c is FilterComboBox && ((FilterComboBox) c).Tag == filter)
				{
					return (FilterComboBox) c;
				}
			}
			return null;
		}

		/// <summary>
		/// This method goes through the filter row children
		/// and arranges the rows accordingly.
		/// </summary>
		private void OrganizeChildren()
		{
			SuspendLayout();
			// Uses the same offsets as ProcessFilter so rows that are only moved land where they
			// were first placed.
			int current = 2;
			if (this.show_negation)
			{
				current += 24;
			}
			if (FilterCondition != null && FilterCondition.IsComposite)
			{
			
				#region --- Iterate through filters
				foreach (TimeLineFilterCondition f in FilterCondition.Conditions)
				{
					// Must match the condition in ProcessFilter, since GetUIC only finds combos
					// that were created there.
					if (! (FilterCondition.ownerCollection == null) || FilterCondition.Conditions.IndexOf(f) > 0)
					{
						FilterComboBox c = GetUIC(f);
						if (c != null)
						{
							current += 2;
							c.Location = new Point(
								comboBox0.Left + 8, current);
							current += 22;
						}
					}
					FilterRow fr2 = FindFilterRow(f);
					if (fr2 != null)
					{
						fr2.Location = new Point(label0.Left, current);
						current += fr2.Height;
					}
				}
				#endregion
			}
			ResumeLayout();
		}

		private void ProcessFilter()
		{
			// Every child row and logical combo box is rebuilt from the current condition, so the
			// old ones are removed first; otherwise rows would pile up on each refill.
			RemoveFilters();
			if (FilterCondition != null && FilterCondition.IsComposite)
			{
				NegationVisible = !(FilterCondition.ownerCollection == null);
				#region --- Iterate through filters and add the condition if necessary
				// The vertical cursor starts below the row's own controls: 2 pixels, plus 24 when
				// the condition controls are shown. For example, two children of height 24 under a
				// non-root composite end at 2+24+(2+22+24)*2 = 122.
				int yPos = 2;
				if (this.show_negation)
				{
					yPos += 24;
				}
				foreach (TimeLineFilterCondition filter in FilterCondition.Conditions)
				{
					// The first child of a root composite has no join operator before it; every
					// other child, and every child of a nested composite, gets an and/or/xor combo
					// placed above its row.
					if (! (FilterCondition.ownerCollection == null) || FilterCondition.Conditions.IndexOf(filter) > 0)
					{
						yPos += 2;
						FilterComboBox logicalCombo = GetLogicalCombo(filter);
						logicalCombo.Location = new Point(comboBox0.Left + 8, yPos);
						this.Controls.Add(logicalCombo);
						yPos += 22;
					}
					// Each child row is a full recursive instance, so nested composites build
					// their own child rows in turn when FilterCondition is set.
					FilterRow fr = new FilterRow();
					fr.BackColor = this.BackColor;
					fr.TimeLine = _TimeLine;
					fr.FilterCondition = filter;
					fr.FilterChanged += new EventHandler(FilterRow_FilterChanged);
					fr.SelectedFilterConditionChanged += new EventHandler(Child_SelectedFilterConditionChanged);
					fr.ActiveControlChanged += new EventHandler(ChildControl_ActiveControlChanged);
					fr.Location = new Point(label0.Left, yPos);
					Controls.Add(fr);
					yPos += fr.Height;
				}
				#endregion
			}
			else
			{
				NegationVisible = true;
			}
		}

		private void Child_SelectedFilterConditionChanged(object sender, System.EventArgs e)
		{
			OnSelectedFilterConditionChanged(e);
		}
		private void Child_GotFocus(object sender, System.EventArgs e)
		{
			OnActiveControlChanged(e);
		}

		/// <summary>
		/// Removes all the filters.
		/// </summary>
		private void RemoveFilters()
		{
			// Controls are gathered into a separate list first because removing from the
			// collection while enumerating it would break the enumeration.
			ArrayList list = new ArrayList();
			foreach (Control c in Controls)
			{
				if (c is FilterRow)
				{
					list.Add(c);
				}
				if (c is FilterComboBox)
				{
					// Only logical combos carry a filter in Tag; the row's own FilterComboBox controls have
					// no Tag and must be kept.
					if (((FilterComboBox) c).Tag != null)
					{
						list.Add(c);
					}
				}
			}

			foreach (Control c in list)
			{
				if (c is FilterRow)
				{
					FilterRow fr = (FilterRow) c;
					fr.FilterChanged -= new
						System.EventHandler(this.FilterRow_FilterChanged);
					Controls.Remove(fr);
				}
				else if (c is FilterComboBox)
				{
					FilterComboBox logicalCombo = (FilterComboBox) c;
					logicalCombo.RemoveSelectedIndexChanged(new EventHandler(LogicalOp_Changed));
					Controls.Remove(logicalCombo);
				}
			}
		}

		/// <summary>
		/// Initializes the UI components.
		/// </summary>
		private void InitializeComponent()
		{
			this.label0 = new System.Windows.Forms.Label();
			this.comboBox0 = new System.Windows.Forms.ComboBox();
			this.comboBox1 = new System.Windows.Forms.ComboBox();
			this.comboBox2 = new System.Windows.Forms.ComboBox();
			this.comboBox3 = new System.Windows.Forms.ComboBox();
			this.textBox0 = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.comboBox4 = new FilterComboBox();
			this.comboBox5 = new FilterComboBox();
			this.comboBox6 = new FilterComboBox();
			this.SuspendLayout();
			// 
			// label0
			// 
			this.label0.AutoSize = true;
			this.label0.Enabled = false;
			this.label0.Location = new System.Drawing.Point(48, 5);
			this.label0.Name = "label0";
			this.label0.Size = new System.Drawing.Size(46, 14);
			this.label0.TabIndex = 0;
			this.label0.Text = "";
			this.label0.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Control_MouseDown);
			// 
			// comboBox0
			// 
			this.comboBox0.BackColor = System.Drawing.SystemColors.Window;
			this.comboBox0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox0.DisplayMember = FilterRowTexts.EnumDisplay;
			this.comboBox0.Enabled = false;
			this.comboBox0.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboBox0.Location = new System.Drawing.Point(96, 2);
			this.comboBox0.Name = "comboBox0";
			this.comboBox0.Size = new System.Drawing.Size(120, 20);
			this.comboBox0.TabIndex = 1;
			this.comboBox0.SelectedValue = null;
			this.comboBox0.ValueMember = FilterRowTexts.EnumMember;
			this.comboBox0.SelectedValueChanged += new System.EventHandler(this.Value_Changed);
			// 
			// comboBox1
			// 
			this.comboBox1.BackColor = System.Drawing.SystemColors.Window;
			this.comboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox1.DisplayMember = FilterRowTexts.EnumDisplay;
			this.comboBox1.Enabled = false;
			this.comboBox1.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboBox1.Location = new System.Drawing.Point(218, 2);
			this.comboBox1.Name = "comboBox1";
			this.comboBox1.Size = new System.Drawing.Size(104, 20);
			this.comboBox1.TabIndex = 2;
			this.comboBox1.SelectedValue = null;
			this.comboBox1.ValueMember = FilterRowTexts.EnumMember;
			this.comboBox1.SelectedValueChanged += new System.EventHandler(this.Operator_SelectedValueChanged);
			// 
			// comboBox2
			// 
			this.comboBox2.BackColor = System.Drawing.SystemColors.Window;
			this.comboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox2.DisplayMember = FilterRowTexts.EnumDisplay;
			this.comboBox2.Enabled = false;
			this.comboBox2.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboBox2.Location = new System.Drawing.Point(376, 2);
			this.comboBox2.Name = "comboBox2";
			this.comboBox2.Size = new System.Drawing.Size(120, 20);
			this.comboBox2.TabIndex = 16;
			this.comboBox2.SelectedValue = null;
			this.comboBox2.ValueMember = FilterRowTexts.EnumMember;
			this.comboBox2.Visible = false;
			this.comboBox2.SelectedValueChanged += new System.EventHandler(this.Value_Changed);
			// 
			// comboBox3
			// 
			this.comboBox3.BackColor = System.Drawing.SystemColors.Window;
			this.comboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox3.DisplayMember = FilterRowTexts.EnumDisplay;
			this.comboBox3.Enabled = false;
			this.comboBox3.ForeColor = System.Drawing.SystemColors.WindowText;
			this.comboBox3.Location = new System.Drawing.Point(570, 2);
			this.comboBox3.Name = "comboBox3";
			this.comboBox3.Size = new System.Drawing.Size(120, 20);
			this.comboBox3.TabIndex = 17;
			this.comboBox3.SelectedValue = null;
			this.comboBox3.ValueMember = FilterRowTexts.EnumMember;
			this.comboBox3.Visible = false;
			this.comboBox3.SelectedValueChanged += new System.EventHandler(this.Value_Changed);
			// 
			// textBox0
			// 
			this.textBox0.AutoSize = false;
			this.textBox0.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textBox0.Enabled = false;
			this.textBox0.Location = new System.Drawing.Point(416, 2);
			this.textBox0.Name = "textBox0";
			this.textBox0.Size = new System.Drawing.Size(108, 20);
			this.textBox0.TabIndex = 5;
			this.textBox0.Text = FilterRowTexts.SizingGrip;
			this.textBox0.TextChanged += new System.EventHandler(this.Text_Changed);
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Enabled = false;
			this.label1.Location = new System.Drawing.Point(496, 5);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(24, 14);
			this.label1.TabIndex = 11;
			this.label1.Text = FilterRowTexts.ClsnameLbnsArray;
			this.label1.Visible = false;
			this.label1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Control_MouseDown);
			// 
			// textBox1
			// 
			this.textBox1.AutoSize = false;
			this.textBox1.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textBox1.Enabled = false;
			this.textBox1.Location = new System.Drawing.Point(636, 2);
			this.textBox1.Name = "textBox1";
			this.textBox1.Size = new System.Drawing.Size(112, 20);
			this.textBox1.TabIndex = 14;
			this.textBox1.Text = FilterRowTexts.SizingGrip;
			this.textBox1.Visible = false;
			this.textBox1.TextChanged += new System.EventHandler(this.Text_Changed);
			// 
			// comboBox4
			// 
			this.comboBox4.GetButtonStyle().ButtonAppearance = Appearance.Flat;
			this.comboBox4.Enabled = false;
			this.comboBox4.Font = new System.Drawing.Font(FilterRowTexts.MicroSoftSans, 6.75F, FontStyle.Regular, GraphicsUnit.Point, ((Byte)(0)));
			this.comboBox4.Location = new System.Drawing.Point(324, 2);
			this.comboBox4.Name = FilterRowTexts.ListEntry;
			this.comboBox4.SetSelectedIndex(-1);
			this.comboBox4.SetSelectedItem(null);
			this.comboBox4.Size = new System.Drawing.Size(50, 20);
			this.comboBox4.TabIndex = 25;
			this.comboBox4.Text = FilterRowTexts.MaxButton;
			this.comboBox4.SetListOnly(false);
			this.comboBox4.SetItems(null);
			this.comboBox4.AddSelectedIndexChanged(new EventHandler(this.VR_SelectedValueChanged));
			// 
			// comboBox5
			// 
			this.comboBox5.GetButtonStyle().ButtonAppearance = Appearance.Flat;
			this.comboBox5.Enabled = false;
			this.comboBox5.Font = new System.Drawing.Font(FilterRowTexts.MicroSoftSans, 6.75F, FontStyle.Regular, GraphicsUnit.Point, ((Byte)(0)));
			this.comboBox5.Location = new System.Drawing.Point(520, 2);
			this.comboBox5.Name = "comboBox5";
			this.comboBox5.SetSelectedIndex(-1);
			this.comboBox5.SetSelectedItem(null);
			this.comboBox5.Size = new System.Drawing.Size(50, 20);
			this.comboBox5.TabIndex = 26;
			this.comboBox5.Text = FilterRowTexts.MaxButton;
			this.comboBox5.SetListOnly(false);
			this.comboBox5.SetItems(null);
			this.comboBox5.Visible = false;
			this.comboBox5.AddSelectedIndexChanged(new EventHandler(this.ValueRepresentation_SelectedValueChanged));
			// 
			// comboBox6
			// 
			this.comboBox6.GetButtonStyle().ButtonAppearance = Appearance.Flat;
			this.comboBox6.Location = new System.Drawing.Point(4, 2);
			this.comboBox6.Name = "comboBox6";
			this.comboBox6.SetSelectedIndex(-1);
			this.comboBox6.SetSelectedItem(null);
			this.comboBox6.Size = new System.Drawing.Size(34, 20);
			this.comboBox6.TabIndex = 27;
			this.comboBox6.Text = FilterRowTexts.MaxButton;
			this.comboBox6.SetListOnly(false);
			this.comboBox6.SetItems(null);
			this.comboBox6.AddSelectedIndexChanged(new EventHandler(this.LogicalOperator_Changed));
			// 
			// BackColor
			// 
			this.BackColor = SystemColors.Window;
			Controls.AddRange(new Control[] {this.comboBox6, this.comboBox5, this.comboBox4, this.label1, this.comboBox1, this.comboBox0, this.label0, this.textBox0, this.comboBox2, this.textBox1, this.comboBox3});
			Font = new Font(FilterRowTexts.MicroSoftSans, 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((Byte)(0)));
			Name = FilterRowTexts.FormAsync;
			this.Size = new System.Drawing.Size(760, 24);
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Fires when the ComboxBox detects a SelectedValueChanged event.
		/// </summary>
		/// <param name="sender">The combo box </param>
		/// <param name="e"></param>
		private void Operator_SelectedValueChanged(object sender, System.EventArgs e)
		{
			if (_FilterCondition != null)
			{
				// The cast assumes the combo holds a ConditionOperator; with no selection
				// SelectedValue is null and the cast to the enum throws.
				_FilterCondition.ConditionOperator =
					(ConditionOperator) comboBox1.SelectedValue;
			}
			bool op = false;
			if (comboBox1.SelectedValue != null)
			{
				if ((ConditionOperator) comboBox1.SelectedValue ==
					ConditionOperator.Between
					|| (ConditionOperator) comboBox1.SelectedValue ==
					ConditionOperator.NotBetween)
				{
					op = true;
				}
			}
			label1.Visible = op;
			comboBox5.Visible = op;
			// The second value box and field combo are shown only for Between and NotBetween, and
			// only one of them, as chosen by comboBox5.
			textBox1.Visible = op && comboBox5.GetSelectedIndex() == 0;
			comboBox3.Visible = op && comboBox5.GetSelectedIndex() == 1;
			this.PerformLayout();
			this.Changed();
		}

		/// <summary>
		/// Fires when the Control gets resized.
		/// </summary>
		/// <param name="e">A Resize EventArgs containing event data.</param>
		protected override void OnResize(EventArgs e)
		{
			base.OnResize (e);
			this.PerformLayout();
		}
		/// <summary>
		/// Fires when the parent of the Control changes.
		/// </summary>
		/// <param name="e">An EventArgs containing event data.</param>
		protected override void OnParentChanged(EventArgs e)
		{
			base.OnParentChanged (e);
			this.PerformLayout();
		}

		private void Changed()
		{
			if (this.update_expression)
			{
				this.OnFilterChanged(System.EventArgs.Empty);
			}
		}

		protected virtual void OnFilterChanged(System.EventArgs e)
		{
			if (FilterChanged != null)
			{
				FilterChanged(this, e);
			}
		}

		/// <summary>
		/// Fires when the Selected Value changes for one of the combo boxes
		/// </summary>
		/// <param name="sender">The control firing the event.</param>
		/// <param name="e">Unused.</param>
		private void Value_Changed(object sender, System.EventArgs e)
		{
			if (_FilterCondition != null && update_expression)
			{
				if (sender == comboBox0)
				{
					_FilterCondition.Field = (TimeLineField)
						comboBox0.SelectedValue;
				}
				else if (sender == comboBox2)
				{
					_FilterCondition.ValueField1 = (TimeLineField)
						comboBox2.SelectedValue;
				}
				else if (sender == comboBox3)
				{
					_FilterCondition.ValueField2 = (TimeLineField)
						comboBox3.SelectedValue;
				}
			}
			this.Changed();
		}

		/// <summary>
		/// Fires when the Text changes in one of the TextBoxes.
		/// </summary>
		/// <param name="sender">The control firing the event.</param>
		/// <param name="e">Unused.</param>
		private void Text_Changed(object sender, System.EventArgs e)
		{
			if (_FilterCondition != null && update_expression)
			{
				string s = ((TextBox)sender).Text;
                object data = null;
				// An empty box stores null, while two double quotes stand for a literal empty
				// string value, so the user can tell "no value" apart from "empty text".
				if (s != FilterRowTexts.EmptyString)
				{
					if (s == FilterRowTexts.EmptyString + '"' + '"')
					{
						data = FilterRowTexts.EmptyString;
					}
					else
					{
						data = s;
					}
				}

				if (sender == textBox0)
				{
					_FilterCondition.Value1 = data;
				}
				else
				{
					_FilterCondition.Value2 = data;
				}
			}
			this.Changed();
		}

		private void DrawBrace(Graphics graphics, int x, int y, int height, System.Drawing.Pen pen)
		{
			graphics.DrawLine(pen, x + 3, y, x, y + 3);
			// The middle tip sits at (height - 12) / 2 + 6 below the top; with height 20 that is
			// 10, so the brace points at the row's centre.
			graphics.DrawLine(pen, x, y + 3, x, y + 3 + (height - 12) / 2);
			graphics.DrawLine(pen, x, y + (height - 12) / 2 + 3, x - 3, y + (height - 12) / 2 + 6);
			graphics.DrawLine(pen, x - 3, y + (height - 12) / 2 + 6, x, y + (height - 12) / 2 + 9);
			graphics.DrawLine(pen, x, y + (height - 12) / 2 + 9, x, y + height - 3);
			graphics.DrawLine(pen, x, y + height - 3, x + 3, y + height);
		}

		/// <summary>
		/// Gets or sets whether the controls of the condition itself
		/// (field, operator and values) are visible. Rows of composite
		/// root conditions hide them and only show their child rows.
		/// </summary>
		/// <value><c>true</c> if the condition controls should be shown,
		/// <c>false</c> otherwise.</value>
		internal bool NegationVisible
		{
			get
			{
				return this.show_negation;
			}
			set
			{
				// Only a change updates visibility, so the constructor's default of true leaves
				// the designer visibility untouched.
				if (this.show_negation != value)
				{
					this.show_negation = value;
					label0.Visible = this.show_negation;
					comboBox0.Visible = this.show_negation;
					comboBox1.Visible = this.show_negation;
					textBox0.Visible = this.show_negation
						&& comboBox4.GetSelectedIndex() == 0;
					comboBox2.Visible = this.show_negation
						&& comboBox4.GetSelectedIndex() == 1;
					comboBox4.Visible = this.show_negation;
					ConditionOperator op = ConditionOperator.Equal;
					if (comboBox1.SelectedValue != null)
					{
						op = (ConditionOperator) comboBox1.SelectedValue;
					}
					bool between = op == ConditionOperator.Between
						|| op == ConditionOperator.NotBetween;
					// The second value controls are hidden whenever the condition controls are
					// hidden, whatever the operator.
					between &= this.show_negation;
					comboBox5.Visible = between;
					textBox1.Visible = between;
					comboBox3.Visible = between;
				}
			}
		}

		private void FilterRow_FilterChanged(object sender, System.EventArgs e)
		{
			// A child row may have changed height, so layout is updated before the change is
			// passed on to the parent.
			this.PerformLayout();
			this.OnFilterChanged(e);
		}

		private void RemoveSelected()
		{
			_SelectedCondition = false;
			foreach (Control c in Controls)
			{
				if (c is FilterRow)
				{
					((FilterRow) c).RemoveSelected();
				}
			}

			Invalidate();
		}

		internal FilterRow FindFilterRow(TimeLineFilterCondition filter)
		{
			if (this.FilterCondition == filter)
			{
				return this;
			}
			foreach (Control c in Controls)
			{
				if (c is FilterRow)
				{
					FilterRow foundIn = ((FilterRow) c).FindFilterRow(filter);
					if (foundIn != null)
					{
						return foundIn;
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Gets the top-most filter row of the hierarchy.
		/// </summary>
		private FilterRow GetRootFilterRow()
		{
			if (this.Parent is FilterRow)
			{
				return ((FilterRow) this.Parent).GetRootFilterRow();
			}
			return this;
		}

		/// <summary>
		/// Gets or sets whether this filter row is selected.
		/// </summary>
		/// <value><c>true</c> if the filter row is selected, <c>false</c>
		/// otherwise.</value>
		internal bool CurrentSelected
		{
			get
			{
				return _SelectedCondition;
			}
			set
			{
				if (_SelectedCondition != value)
				{
					// Selection is cleared across the whole tree from the root, so at most one row
					// in the hierarchy is selected.
					GetRootFilterRow().RemoveSelected();
					_SelectedCondition = value;
					if (_SelectedCondition)
					{
						// Only gaining the selection is reported; losing it raises no event.
						OnSelectedFilterConditionChanged(
							System.EventArgs.Empty);
					}
					this.Invalidate(true);
				}
			}
		}

		protected override void OnEnter(System.EventArgs e)
		{
			base.OnEnter(e);
			// Shortcut for finding out if this is the only control.
			if (GetFocusedChild() == this)
			{
				this.CurrentSelected = true;

				// ---------------------------------------------------------
				// -- Let the parent row, or this row if it is the top-level
				// one, take this row as the selected row --
				Control parent = this.Parent;
				if (parent is FilterRow)
				{
					((FilterRow) parent).SelectedFilterRow = this;
				}
				else
				{
					this.SelectedFilterRow = this;
				}
				// ---------------------------------------------------------

				this.Invalidate();
			}
		}

		protected override void OnLeave(System.EventArgs e)
		{
			base.OnLeave(e);
			if (this.CurrentSelected)
			{
				// ------------------------------------------------
				// -- Traverse up the parent heirarchy --
				// and find out if any control has focus
				Control c = this.Parent;
				// When this row loses the selection, the nearest ancestor row that still contains
				// the focus is entered again so that a row stays selected.
				while (c is FilterRow)
				{
					// ------------------------------------------------
					// -- If one is found, that control becomes the
					// selected (focused) control
					if (c.ContainsFocus)
					{
						((FilterRow) c).OnEnter(System.EventArgs.Empty);
						break;
					}
					// ------------------------------------------------

					c = c.Parent;
				}
			}
			this.Invalidate();
		}

		private Control GetFocusedChild()
		{
			// Descends into the child row that contains the focus, returning the deepest focused
			// row, or null when focus is outside this row.
			foreach (Control c in Controls)
			{
				if (c.ContainsFocus && c is FilterRow)
				{
					return ((FilterRow) c).GetFocusedChild();
				}
			}
			if (this.ContainsFocus)
			{
				return this;
			}
			return null;
		}

		/// <summary>
		/// Gets the selected filter row among this row and its children,
		/// or selects the given row.
		/// </summary>
		internal FilterRow SelectedFilterRow
		{
			get
			{
				// Searches depth first and returns the first selected row; RemoveSelected keeps at
				// most one selected.
				if (this.CurrentSelected)
				{
					return this;
				}
				foreach (Control c in Controls)
				{
					if (c is FilterRow)
					{
						FilterRow filterRow = ((FilterRow) c).SelectedFilterRow;
						if (filterRow != null)
						{
							return filterRow;
						}
					}
				}
				return null;
			}
			set
			{
				if (value != null)
				{
					value.CurrentSelected = true;
				}
			}
		}

		protected virtual void OnSelectedFilterConditionChanged(System.EventArgs e)
		{
			if (SelectedFilterConditionChanged != null)
			{
				SelectedFilterConditionChanged(this, e);
			}
		}

		/// <summary>
		/// Fires when the SelectedIndex of a LogicalOperator
		/// combo box changes.
		/// Stores the chosen LogicalOperator in the filter of the combo box.
		/// </summary>
		/// <param name="sender">The ComboBox firing the event.</param>
		/// <param name="e">Unused.</param>
		private void LogicalOp_Changed(object sender, System.EventArgs e)
		{
			if (_FilterCondition != null)
			{
				FilterComboBox cb = (FilterComboBox) sender;
				TimeLineFilterCondition f =
					(TimeLineFilterCondition) cb.Tag;
				// The combo's Tag holds the child condition whose join operator it edits, not this
				// row's condition.
				f.LogicalOperator = (LogicalOperator) cb.GetSelectedItem();
				this.Changed();
			}
		}
		private FilterComboBox GetLogicalCombo(TimeLineFilterCondition filter)
		{
			FilterComboBox logicalCombo = new FilterComboBox();
			logicalCombo.SetListOnly(true);
			logicalCombo.SetItems(new object[] {LogicalOperator.And, LogicalOperator.Or, LogicalOperator.Xor});
			logicalCombo.SetSelectedItem(filter.LogicalOperator);
			logicalCombo.Tag = filter;
			logicalCombo.GetButtonStyle().ButtonAppearance = Appearance.Flat;
			logicalCombo.Font = comboBox4.Font;
			logicalCombo.Size = new System.Drawing.Size(36, 20);
			logicalCombo.GotFocus += new EventHandler(Child_GotFocus);
			logicalCombo.AddSelectedIndexChanged(new System.EventHandler(LogicalOp_Changed));
			return logicalCombo;
		}

		/// <summary>
		/// Fires when the Selected Index changes in the combobox displaying
		/// the possible representations of the first value.
		/// </summary>
		/// <param name="sender">The combo box firing the event.</param>
		/// <param name="e">Unused.</param>
		private void VR_SelectedValueChanged(object sender, System.EventArgs e)
		{
			textBox0.Visible = comboBox4.GetSelectedIndex() == 0;
			comboBox2.Visible = comboBox4.GetSelectedIndex() == 1;
			// Switching to text clears the field and switching to a field clears the text, so only
			// one form of the first value is kept in the condition.
			if (! comboBox2.Visible)
			{
				comboBox2.SelectedValue = null;
			}
			else
			{
				textBox0.Text = FilterRowTexts.EmptyString;
			}
		}

		private void LogicalOperator_Changed(object sender, System.EventArgs e)
		{
			if (_FilterCondition != null)
			{
				// Index 1 of the negation combo means negated; index 0 means not.
				_FilterCondition.Negation = comboBox6.GetSelectedIndex() == 1;
				this.Changed();
			}
		}

		/// <summary>
		/// Fires when the Selected Index changes in the combobox displaying
		/// the possible representations of the second value.
		/// </summary>
		/// <param name="sender">The combo box firing the event.</param>
		/// <param name="e">Unused.</param>
		private void ValueRepresentation_SelectedValueChanged(object sender, System.EventArgs e)
		{
			textBox1.Visible = comboBox5.GetSelectedIndex() == 0;
			comboBox3.Visible = comboBox5.GetSelectedIndex() == 1;
			// Same rule for the second value: the representation not shown is cleared.
			if (! comboBox3.Visible)
			{
				comboBox3.SelectedValue = null;
			}
			else
			{
				textBox1.Text = FilterRowTexts.EmptyString;
			}
		}

		private void Control_MouseDown(object sender, MouseEventArgs e)
		{
			this.Focus();
		}

		private void ChildControl_ActiveControlChanged(object sender, System.EventArgs e)
		{
			this.OnActiveControlChanged(e);
		}

		protected virtual void OnActiveControlChanged(System.EventArgs e)
		{
			if (ActiveControlChanged != null)
			{
				ActiveControlChanged(this, e);
			}
		}

		/// <summary>
		/// Gets the filter condition of the selected row, or selects the
		/// row that shows the given filter condition.
		/// </summary>
		internal TimeLineFilterCondition SelectedFilterCondition
		{
			get
			{
				// When no row is selected this row's own condition is returned.
				if (this.SelectedFilterRow == null)
				{
					return _FilterCondition;
				}

				return this.SelectedFilterRow.FilterCondition;
			}
			set
			{
				if (_FilterCondition == value)
				{
					this.CurrentSelected = true;
					return;
				}
				foreach (Control c in Controls)
				{
					if (c is FilterRow)
					{
						FilterRow filterRow = (FilterRow) c;
						filterRow.SelectedFilterCondition = value;
						// Stops once a child took the selection; children that do not hold the
						// condition leave it unselected.
						if (filterRow.CurrentSelected)
						{
							break;
						}
					}
				}
			}
		}
	}
}
