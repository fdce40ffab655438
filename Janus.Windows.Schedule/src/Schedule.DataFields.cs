using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;
using JanusCommon = Janus.Windows.Common;

namespace Janus.Windows.Schedule
{
	public partial class Schedule
	{
		internal string SaveLayoutOnJanusFormat(PersistenceMode mode)
		{
			JanusLayoutWriter g = new JanusLayoutWriter();
			this.SaveLayoutFile(g, mode);
			// The inner output is wrapped as raw XML under the name "ScheduleLayout", the entry
			// LoadLayoutFile looks for.
			PropertyValue pv = new PropertyValue("ScheduleLayout", new RawXML(g.ToString()));
			JanusLayoutWriter writer = new JanusLayoutWriter(pv, false);
			return writer.ToString();
		}

		/// <summary>
        /// Loads the Schedule layout properties from a Stream.
		/// </summary>
		/// <param name="stream">The System.IO.Stream being the source of the layout.</param>
		public void LoadLayoutFile(Stream stream)
		{
			JanusLayoutReader reader = JanusLayoutReader.FromStream(stream);
			JanusLayoutReader r;
			// recall the layouts
			PropertyValue pv = reader["ScheduleLayout"];
			// A stream without a "ScheduleLayout" entry changes nothing, not even CurrentLayout.
			if (pv != null)
			{
				// clear the old value of the current layout
				this.CurrentLayout = null;

				// load the schedule properties
				r = pv.GetLayoutReader();
				SetLayout(r, PersistenceMode.Full);

				// load the layouts
				this.layouts.Clear();

				// layouts is cleared before reading, so a layout without "ScheduleLayouts" leaves the
				// collection empty rather than keeping the old layouts.
				pv = r["ScheduleLayouts"];
				if (pv != null)
				{
					pv.DeserializeObject(this.layouts);
				}

				ScheduleLayout layout = this.layouts.GetCurrentLayout();

				if (layout != null)
				{
					this.CurrentLayout = layout;
				}
				else
				{
					// LayoutLoad is raised here only when no current layout is found; this method
					// does not raise it when one is found.
					this.CurrentLayout = null;
					this.OnLayoutLoad(System.EventArgs.Empty);
				}
			}
		}

		/// <summary>
        /// Serializes the current Schedule layout to Stream.
		/// </summary>
		/// <param name="stream">The System.IO.Stream to be written.</param>
		public void SaveLayoutFile(Stream stream)
		{
			// save current layout data.
			if (this.adf != null)
			{
				// This runs before the writer is built, so whatever adf.Update changes is what
				// gets written.
				this.adf.Update();
			}

			PropertyValue pv = new PropertyValue("ScheduleLayout", this);

			pv.LayoutType = "ScheduleLayoutCollection ScheduleLayoutCollection Schedule Schedule";
			// The Schedule writes its layout (not its appointments) while savingLayout is set.
			bool wasSaving = this.savingLayout;
			this.savingLayout = true;
			try
			{
				JanusLayoutWriter writer = new JanusLayoutWriter(pv, true);
				writer.FillStream(stream);
			}
			finally
			{
				this.savingLayout = wasSaving;
			}
		}
		/// <summary>
		/// Gets the current selected appointment in the Schedule.
		/// </summary>
		[DefaultValue(null)]
		[Browsable(false)]
		public ScheduleAppointment CurrentAppointment
		{
			get
			{
				return currentAppointment;
			}
			set
			{
				this.currentAppointment = value;
				this.selectedAppointments.Clear();
				this.UpdateSelectedAppointments();

                // currentAppointment is stored even when the value is not in appointments. In that case only the previous
                // selection is cleared, and no scrolling, redraw or edit takes place.
                if (appointments.Contains(value))
                {
                    currentAppointment.Selected = true;
                    this.EnsureVisible(currentAppointment);
                    this.DrawSchedule(null);
                    // The text edit starts only when act is true and the appointment has a row
                    // bar.
                    if (allowEdit && currentAppointment != null)
                    {
                        AppointmentRenderer row = GetRowBarByAppointment(currentAppointment);
                        if (row != null)
                        {
                            InitAppointmentTextEdit(row, currentAppointment.Text);
                        }
                    }
                }
			}
		}

        internal CurrencyManager ListManager
        {
            get
            {
                return listManager;
            }
            set
            {
                // Assigning the same manager again does nothing, so it neither reloads nor
                // attaches the handlers twice.
                if (listManager != value)
                {
                    // The old manager is detached before listManager is replaced, because
                    // FreeCurrencyManager removes handlers from whatever listManager holds at the time.
                    FreeCurrencyManager();

                    listManager = value;
                    if (listManager != null)
                    {
                        dataList = ListManager.List;
                    }
                    else
                    {
                        dataList = null;
                    }

                    // Appointments are reloaded before the change handlers are attached, so list
                    // changes raised during loading do not reach CurrencyManager_ListChanged or
                    // CurrencyManager_ItemChanged.
                    LoadAppointments();
                    AttachCurrencyManager();
                }
            }
        }

		// Attaches the Schedule to the new CurrencyManager.
		private void AttachCurrencyManager()
		{
			if (listManager != null)
			{
				// When IsBound is true the list must implement IBindingList or this cast throws.
				// FreeCurrencyManager repeats the same IsBound test, so the handler is removed
				// only if IsBound gives the same answer at detach time as it did here.
				if (this.IsBound)
				{
                    ((IBindingList)ListManager.List).ListChanged += new ListChangedEventHandler(this._ListChanged);
				}

                ListManager.ItemChanged += new ItemChangedEventHandler(this._ItemChanged);
			}
		}

		// Detaches the Schedule from the Current CurrencyManager.
		private void FreeCurrencyManager()
		{
			if (listManager != null)
			{
				if (IsBound)
				{
                    ((IBindingList)ListManager.List).ListChanged -= new ListChangedEventHandler(this._ListChanged);
				}

                ListManager.ItemChanged -= new ItemChangedEventHandler(this._ItemChanged);
			}
		}

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>Owner</b> property of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies the property of the data source to map to the Owner property of the ScheduleAppointment objects.")]
        [Category("Data")]
        [Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.DataSourceFieldsConverter))]
        public string OwnerMember
        {
            get
            {
                return ownerMemberInfo.BindingMember;
            }
            set
            {
                // Null is stored as "", so the getter returns "" and never null after a set.
                if (value == null)
                {
                    value = "";
                }

                // BindingMemberInfo splits at the last dot. For example, "Orders.Owner" gives
                // BindingPath "Orders" and BindingField "Owner", and a plain "Owner" gives an
                // empty path.
                BindingMemberInfo info = new BindingMemberInfo(value);
                // Setting an equal mapping again is skipped, so it does not trigger a reload.
                if (!info.Equals(this.ownerMemberInfo))
                {
                    if (!this.AutoMapFields)
                    {
                        // An empty DataMember is filled from the path of the first member that is
                        // set with one. For example, "Orders.Owner" makes DataMember "Orders" if
                        // it was empty. A DataMember that is already set is never overwritten
                        // here.
                        if (this.DataMember == "")
                        {
                            DataMember = info.BindingPath;
                        }

                        this.ownerMemberInfo = info;
                        this.ownerMemberName = ownerMemberInfo.BindingField;

                        LoadAppointments();
                    }
                    else
                    {
                        this.ownerMemberInfo = info;
                        this.ownerMemberName = ownerMemberInfo.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>RecurrencePattern</b> property of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies the property of the data source to map to the RecurrencePattern property of the ScheduleAppointment objects.")]
        [Category("Data")]
        [Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.DataSourceFieldsConverter))]
        public string RecurrenceInfoMember
        {
            get
            {
                return recurrenceInfoMemberInfo.BindingMember;
            }
            set
            {
                if (value == null)
                {
                    value = "";
                }

                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(recurrenceInfoMemberInfo))
                {
                    // Same rules as OwnerMember: null becomes "", DataMember is taken from the
                    // path if it is empty, and the reload happens only when AutoMapFields is off.
                    if (!AutoMapFields)
                    {
                        if (this.DataMember == "")
                        {
                            this.DataMember = info.BindingPath;
                        }

                        this.recurrenceInfoMemberInfo = info;
                        this.recurrenceInfoMemberName = recurrenceInfoMemberInfo.BindingField;

                        this.LoadAppointments();
                    }
                    else
                    {
                        this.recurrenceInfoMemberInfo = info;
                        this.recurrenceInfoMemberName = recurrenceInfoMemberInfo.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the Layout settings of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies specifying the property of the data source to map to some layout properties of the ScheduleAppointment objects.")]
        [Category("Data")]
        [Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.DataSourceFieldsConverter))]
        public string AppointmentSettingsMember
        {
            get
            {
                return settingsMemberInfo.BindingMember;
            }
            set
            {
                if (value == null)
                {
                    value = "";
                }

                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(settingsMemberInfo))
                {
                    // Same rules as OwnerMember; the field part goes to settingsMemberName, which
                    // SettingsMemberField reads when not auto-mapping.
                    if (!AutoMapFields)
                    {
                        if (this.DataMember == "")
                        {
                            this.DataMember = info.BindingPath;
                        }

                        this.settingsMemberInfo = info;
                        this.settingsMemberName = settingsMemberInfo.BindingField;

                        this.LoadAppointments();
                    }
                    else
                    {
                        this.settingsMemberInfo = info;
                        this.settingsMemberName = settingsMemberInfo.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>StartTime</b> property of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies the property of the data source to map to the StartTime property of the ScheduleAppointment objects.")]
        [Category("Data")]
        [Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.DataSourceFieldsConverter))]
        public string StartTimeMember
        {
            get
            {
                return startTimeMemberInfo.BindingMember;
            }
            set
            {
                if (value == null)
                {
                    value = "";
                }

                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(startTimeMemberInfo))
                {
                    // Same rules as OwnerMember; the field part goes to startTimeMemberName, which
                    // StartTimeMemberField reads when not auto-mapping.
                    if (!AutoMapFields)
                    {
                        if (this.DataMember == "")
                        {
                            this.DataMember = info.BindingPath;
                        }

                        this.startTimeMemberInfo = info;
                        this.startTimeMemberName = startTimeMemberInfo.BindingField;

                        this.LoadAppointments();
                    }
                    else
                    {
                        this.startTimeMemberInfo = info;
                        this.startTimeMemberName = startTimeMemberInfo.BindingField;
                    }
                }
            }
        }

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>EndTime</b> property of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies the property of the data source to map to the EndTime property of the ScheduleAppointment objects.")]
        [Category("Data")]
        [Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.DataSourceFieldsConverter))]
        public string EndTimeMember
        {
            get
            {
                return endTimeMemberInfo.BindingMember;
            }
            set
            {
                if (value == null)
                {
                    value = "";
                }

                BindingMemberInfo info = new BindingMemberInfo(value);
                if (!info.Equals(endTimeMemberInfo))
                {
                    // Same rules as OwnerMember; the field part goes to endTimeMemberName, which
                    // EndTimeMemberField reads when not auto-mapping.
                    if (!AutoMapFields)
                    {
                        if (this.DataMember == "")
                        {
                            this.DataMember = info.BindingPath;
                        }

                        this.endTimeMemberInfo = info;
                        this.endTimeMemberName = endTimeMemberInfo.BindingField;

                        this.LoadAppointments();
                    }
                    else
                    {
                        this.endTimeMemberInfo = info;
                        this.endTimeMemberName = endTimeMemberInfo.BindingField;
                    }
                }
            }
        }

        private void SetDataRowValue(object row, string field, object val)
        {
            if (this.listManager != null)
            {
                if (this.dataBinding)
                {
                    // This throws whenever dataBinding is set, so a write made while the schedule is
                    // loading fails instead of changing the source in the middle of the load.
                    throw new InvalidOperationException("Schedule is already beeing loaded. Can not perform the operation because it cause a recursive loading.");
                }

                // DataRow columns reject a null reference, so for a DataRowView null is turned
                // into DBNull.Value before writing; other row types get null as given.
                if (val == null && row is DataRowView)
                {
                    val = DBNull.Value;
                }

                PropertyDescriptorCollection pc = this.listManager.GetItemProperties();
                // The lookup ignores case, and a field name with no matching property is silently
                // ignored, so a misspelled member changes nothing and raises no error.
                PropertyDescriptor p = pc.Find(field, true);

                if (p != null)
                {
                    p.SetValue(row, val);
                }
            }
        }

        /// <summary>
        /// Sets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The name of the field to be changed.</param>
        /// <param name="val">The new value of the field.</param>
        internal void SetAppointmentValue(ScheduleAppointment rk, string field, object val)
        {
            // The appointment's own row takes precedence. Otherwise a non-negative AppendAppIndex
            // selects the row in listManager.List, and a negative index writes nothing.
            if (rk.DataRow != null)
            {
                this.SetDataRowValue(rk.DataRow, field, val);
            }
            else
            {
                if (rk.dataRowIndex >= 0)
                {
                    this.SetDataRowValue(listManager.List[rk.dataRowIndex], field, val);
                }
            }
        }

        /// <summary>
        /// Sets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The field to be changed.</param>
        /// <param name="val">The new value of the field.</param>
        internal void SetAppointmentValue(ScheduleAppointment rk, int field, object val)
        {
            if (rk.DataRow != null)
            {
                // The field index selects an entry of fields, and that entry's DataMember names the
                // property to write.
                this.SetDataRowValue(rk.DataRow, fields[field].DataMember , val);
            }
            else
            {
                if (rk.dataRowIndex >= 0)
                {
                    this.SetDataRowValue(listManager.List[rk.dataRowIndex], fields[field].DataMember , val);
                }
            }
        }

        /// <summary>
        /// Sets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The field to be changed.</param>
        /// <param name="val">The new value of the field.</param>
        internal void SetAppointmentValue(ScheduleAppointment rk, ScheduleField field, object val)
        {
            if (rk.DataRow != null)
            {
                this.SetDataRowValue(rk.DataRow,  field.DataMember  , val);
            }
            else
            {
                if (rk.dataRowIndex >= 0)
                {
                    this.SetDataRowValue(listManager.List[rk.dataRowIndex],  field.DataMember , val);
                }
            }
        }

        private void AssignDataRowValue(object row, string field, object val)
        {
            if (this.listManager == null)
            {
                return;
            }

            if (this.dataBinding)
            {
                throw new InvalidOperationException("Schedule is already beeing loaded. Can not perform the operation because it cause a recursive loading.");
            }

            object value = (val == null && row is DataRowView) ? DBNull.Value : val;
            PropertyDescriptor descriptor = this.listManager.GetItemProperties().Find(field, true);
            if (descriptor != null)
            {
                descriptor.SetValue(row, value);
            }
        }

        /// <summary>
        /// Assigns the value of the named field of the given appointment.
        /// </summary>
        internal void AssignAppointmentValue(ScheduleAppointment rk, string field, object val)
        {
            // The row is resolved the same way as in SetAppointmentValue: own DataRow first, then
            // the list entry at AppendAppIndex. If neither exists nothing is written.
            object row = rk.DataRow;
            if (row == null && rk.dataRowIndex >= 0)
            {
                row = listManager.List[rk.dataRowIndex];
            }

            if (row != null)
            {
                this.SetDataRowValue(row, field, val);
            }
        }

        /// <summary>
        /// Assigns the value of the field at the given index of the given appointment.
        /// </summary>
        internal void AssignAppointmentValue(ScheduleAppointment rk, int field, object val)
        {
            object row = rk.DataRow;
            if (row == null && rk.dataRowIndex >= 0)
            {
                row = listManager.List[rk.dataRowIndex];
            }

            if (row != null)
            {
                this.SetDataRowValue(row, fields[field].DataMember, val);
            }
        }

        /// <summary>
        /// Assigns the value of the given field of the given appointment.
        /// </summary>
        internal void AssignAppointmentValue(ScheduleAppointment rk, ScheduleField field, object val)
        {
            object row = rk.DataRow;
            if (row == null && rk.dataRowIndex >= 0)
            {
                row = listManager.List[rk.dataRowIndex];
            }

            if (row != null)
            {
                this.SetDataRowValue(row, field.DataMember, val);
            }
        }

        /// <summary>
        /// Gets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The field to search.</param>
        /// <returns>The new value of the field.</returns>
        internal object GetAppointmentValue(ScheduleAppointment rk, ScheduleField field)
        {
            return this.GetAppointmentValue(rk, field.DataMember);
        }

        /// <summary>
        /// Gets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The field to search.</param>
        /// <returns>The new value of the field.</returns>
        internal object GetAppointmentValue(ScheduleAppointment rk, int field)
        {
            try
            {
                // An index outside fields is caught here and gives null rather than an exception.
                return this.GetAppointmentValue(rk, fields[field].DataMember );
            }
            catch
            {
                return null;
            }
        }
        
        /// <summary>
        /// Gets the value of the field of the given appointment.
        /// </summary>
        /// <param name="rk">The appointment to be modified.</param>
        /// <param name="field">The name of the field to search.</param>
        /// <returns>The new value of the field.</returns>
        internal object GetAppointmentValue(ScheduleAppointment rk, string field)
        {
            // Any failure returns null, so a null result does not tell a missing field, an empty
            // field name, a bad index or a failed read from a genuinely empty value. A null column
            // read through a DataRowView comes back as DBNull, not null.
            try
            {
                // An occurrence of a recurring appointment has no row of its own, so its values
                // are read from the master appointment, recursively if the master is itself an
                // occurrence.
                if (rk.RecurrenceState == RecurrenceState.Occurrence && rk.MasterAppointment != null)
                {
                    return GetAppointmentValue(rk.MasterAppointment, field);
                }

                PropertyDescriptorCollection pc;
                PropertyDescriptor p;
                object val;
                
                if (this.listManager != null)
                {
                    pc = this.listManager.GetItemProperties();

                    if (field.Length > 0)
                    {
                        p = pc.Find(field, true);

                        if (p != null)
                        {
                            if (rk.DataRow != null)
                                val = p.GetValue(rk.DataRow);
                            else
                                val = p.GetValue(listManager.List[rk.dataRowIndex]);

                            return val;
                        }

                        return null;
                    }
                }

                return null;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>Text</b> property of the
        /// <see cref="ScheduleAppointment "/> objects.
        /// </summary>
        [DefaultValue("")]
        [Description("Specifies the property of the data source to map to the Text property of the ScheduleAppointment objects.")]
		[Category("Data")]
		[Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(Design.DataSourceFieldsConverter))]
		public string TextMember
		{
			get
			{
				return this.textMemberInfo.BindingMember;
			}
			set
			{
				if (value == null)
				{
					value = "";
				}

				BindingMemberInfo info = new BindingMemberInfo(value);
				if (!info.Equals(this.textMemberInfo))
				{
                    // Same rules as OwnerMember; the field part goes to textMemberName, which TextMemberField
                    // reads when not auto-mapping.
                    if (!AutoMapFields)
					{
						if (this.DataMember == "")
						{
							this.DataMember = info.BindingPath;
						}

						this.textMemberInfo = info;
						this.textMemberName = this.textMemberInfo.BindingField;

						this.LoadAppointments();
					
					}
					else
					{
						this.textMemberInfo = info;
						this.textMemberName = this.textMemberInfo.BindingField;
					}
				}
			}
		}
        /// <summary>
        /// Specifies the property of the data source to
        /// map to the <b>Description</b> property of the
        /// <see cref="ScheduleAppointment"/> objects.
        /// </summary>
        [DefaultValue("")]
		[Description("Specifies the property of the data source to map to the Description property of the ScheduleAppointment objects.")]
		[Category("Data")]
		[Editor(typeof(Design.DataSourceFieldsEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(Design.DataSourceFieldsConverter))]
		public string DescriptionMember
		{
			get
			{
				return this.descriptionMemberInfo.BindingMember;
			}
			set
			{
				if (value == null)
				{
					value = "";
				}

				BindingMemberInfo info = new BindingMemberInfo(value);
				if (!info.Equals(this.descriptionMemberInfo))
				{
                    // Same rules as OwnerMember; the field part goes to descriptionMemberName, which
                    // DescriptionMemberField reads when not auto-mapping.
                    if (!AutoMapFields)
					{
						if (this.DataMember == "")
						{
							this.DataMember = info.BindingPath;
						}

						this.descriptionMemberInfo = info;
						this.descriptionMemberName = this.descriptionMemberInfo.BindingField;

						this.LoadAppointments();
					
					}
					else
					{
						this.descriptionMemberInfo = info;
						this.descriptionMemberName = this.descriptionMemberInfo.BindingField;
					}
				}
			}
		}

		private void BindingFieldsChanged()
		{
			if (this.listManager != null)
			{
				// Every descriptor is reset first, so a member that is now empty or no longer
				// found ends up null instead of keeping a stale descriptor. Without a list manager
				// nothing is reset.
				this.endTimeProperty = null;
				this.settingsProperty = null;
				this.recurrenceInfoProperty = null;
				this.startTimeProperty = null;
				this.textProperty = null;
				this.descriptionProperty = null;
				this.ownerProperty = null;

				PropertyDescriptorCollection pc = this.listManager.GetItemProperties();

				// The names come from the *MemberField properties, so under AutoMapFields they
				// resolve to the fixed columns of the internal table.
				if (this.StartTimeMemberField.Length > 0)
				{
					this.startTimeProperty = pc.Find(this.StartTimeMemberField, true);
				}

				if (this.EndTimeMemberField.Length > 0)
				{
					this.endTimeProperty = pc.Find(this.EndTimeMemberField, true);
				}

				if (this.TextMemberField.Length > 0)
				{
					this.textProperty = pc.Find(this.TextMemberField, true);
				}

				if (this.RecurrenceInfoMemberField.Length > 0)
				{
					this.recurrenceInfoProperty = pc.Find(this.RecurrenceInfoMemberField, true);
				}

				if (this.SettingsMemberField.Length > 0)
				{
					this.settingsProperty = pc.Find(this.SettingsMemberField, true);
				}

				if (this.DescriptionMemberField.Length > 0)
				{
					this.descriptionProperty = pc.Find(this.DescriptionMemberField, true);
				}

				if (this.OwnerMemberField.Length > 0)
				{
					this.ownerProperty = pc.Find(this.OwnerMemberField, true);
				}
			}
		}
        /// <summary>
        /// Adds, removes or recreates a field in the DataTable if AutoMapField is on.
        /// </summary>
        /// <remarks>
        /// The table controls the way ScheduleAppointment objects are created from the DataSoure.
        /// </remarks>
        internal void UpdateColumn(ScheduleField field, FieldEditType action)
		{
			// This takes effect only while AutoMapFields is on and the internal table exists;
			// otherwise the table is left unchanged.
			if (this.AutoMapFields && autoTable != null)
			{
				switch (action)
				{
					case FieldEditType.Change:
						break;
					case FieldEditType.Add:
						// ADO.NET throws DuplicateNameException if a column with this name already
						// exists.
						this.autoTable.Columns.Add(field.DataMember, field.Type);
						break;
					case FieldEditType.Remove:
						// ADO.NET throws ArgumentException if no column has this name.
						this.autoTable.Columns.Remove(field.DataMember);
						break;
					case FieldEditType.Clear:
						// Clear rebuilds the whole table from fields, which releases the current one
						// together with its rows.
						this.CreateAutoTable();
						break;
				}
			}
		}

		/// <summary>
		/// If true the <see cref="DataMember"/> table will be created internarnaly according to the field mapping rules.
		/// </summary>
        internal bool AutoMapFields
		{
			get
			{
				return this.autoMapFields;
			}
			set
			{
				if (autoMapFields != value)
				{
                    // When turning off, the internal table is released while autoMapFields is still true.
                    // When turning on, a new table is built only after autoMapFields is set.
                    if (autoMapFields)
					{
                        ReleaseDataSource();
					}

                    autoMapFields = value;
					
					if (autoMapFields)
					{
						this.CreateAutoTable();
					}
				}
			}
		}

		/// <summary>
		/// String is the fallback when there is no list manager, the member is empty, no property
		/// matches, or the lookup throws. A Nullable&lt;T&gt; property gives TypeCode.Object.
		/// </summary>
		internal TypeCode GetFieldType(ScheduleField field)
		{
			try
			{
				if (this.listManager != null)
				{
					PropertyDescriptorCollection pc = this.listManager.GetItemProperties();

					if (field.DataMember.Length > 0)
					{
                        PropertyDescriptor p = pc.Find(field.DataMember, true);

						if (p != null)
						{
							return Type.GetTypeCode(p.PropertyType);
						}
					}
				}

				return TypeCode.String;
			}
			catch
			{
				return TypeCode.String;
			}
		}

		internal string StartTimeMemberField
		{
			get
			{
				// These fixed names must match the column names added in CreateAutoTable; the same
				// holds for every *MemberField property below.
				if (this.autoMapFields)
				{
					return "$_ScheduleStartTime_$";
				}
				else
				{
					return this.startTimeMemberName;
				}
			}
		}

		internal string EndTimeMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleEndTime_$";
				}
				else
				{
					return this.endTimeMemberName;
				}
			}
		}

		internal string OwnerMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleOwner_$";
				}
				else
				{
					return this.ownerMemberName;
				}
			}
		}

		internal string TextMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleText_$";
				}
				else
				{
					return this.textMemberName;
				}
			}
		}

		internal string DescriptionMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleDescription_$";
				}
				else
				{
					return this.descriptionMemberName;
				}
			}
		}

		internal string RecurrenceInfoMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleRecurrenceInfo_$";
				}
				else
				{
					return this.recurrenceInfoMemberName;
				}
			}
		}

		internal string SettingsMemberField
		{
			get
			{
				if (this.autoMapFields)
				{
					return "$_ScheduleSettings_$";
				}
				else
				{
					return this.settingsMemberName;
				}
			}
		}

		internal void CreateAutoTable()
		{
			if (autoTable != null)
			{
                // The old table is released first. That also sets ListManager to null, which
                // detaches the handlers from the old list before the new table exists.
                ReleaseDataSource();
			}

			autoTable = new DataTable("Appointments");

			// The seven fixed columns use the names returned by the *MemberField properties while
			// autoMapFields is true.
			autoTable.Columns.Add("$_ScheduleStartTime_$", typeof(DateTime));
			autoTable.Columns.Add("$_ScheduleEndTime_$", typeof(DateTime));
			autoTable.Columns.Add("$_ScheduleText_$", typeof(string ));
			autoTable.Columns.Add("$_ScheduleDescription_$", typeof(string ));
			autoTable.Columns.Add("$_ScheduleOwner_$", typeof(object));
			autoTable.Columns.Add("$_ScheduleRecurrenceInfo_$", typeof(string ));
			autoTable.Columns.Add("$_ScheduleSettings_$", typeof(string ));

			// One column is added per entry of fields. A DataMember that repeats another column name,
			// including a fixed name, makes Columns.Add throw DuplicateNameException.
			foreach (ScheduleField col in fields)
			{
				autoTable.Columns.Add(new DataColumn(col.DataMember, col.Type));
			}

			this.SetCurrencyManager(null, new BindingMemberInfo(""), true);
		}

		private void ReleaseDataSource()
		{
			if (autoTable != null)
			{
				// Setting ListManager to null afterwards detaches the handlers and reloads with no
				// list. A source that was not built by CreateAutoTable is left alone, because autoTable
				// is null then.
				autoTable.Dispose();
				this.autoTable = null;
				this.ListManager = null;
			}
		}

		/// <summary>
		/// A collection of rules applied to the appointments of the <b>Schedule</b>.
		/// </summary>
		/// <remarks>
		/// Format Conditions allows changing the appearance of the
		/// appointments of the Schedule according to certains conditions.
		/// <para>
		/// The Schedule first verifies if a <see cref="ScheduleFormatCondition"/> is enabled (<see cref="ScheduleFormatCondition.IsEnabled"/>),
		/// and only in this case it eveluates the conditions contained in its <see cref="ScheduleFormatCondition.FilterCondition"/>.
		/// </para>
		/// </remarks>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ScheduleFormatConditionCollection FormatConditions
		{
			get
			{
				return this.formatConditions;
			}
		}

		internal DateTime FloorToEven(DateTime t, TimeSpan slotUnit, bool low)
		{
			return t;
		}
        internal DateTime FloorToEven(DateTime t, TimeSpan slotUnit, bool low, ScheduleAppointmentOwner owner)
        {
            return t;
        }
	
		/// <summary>
		/// Gets the <see cref="ScheduleAppointment"/> bound to the given datasource row.
		/// </summary>
		/// <param name="dataRow">The datasource row containing the data for the appointment.</param>
		/// <returns>The <see cref="ScheduleAppointment"/> object that displays the datasource row; null (Nothing in VB) if no appointment exists for the given row.</returns>
		public ScheduleAppointment GetAppointment(object dataRow)
		{
			if (dataRow == null)
			{
				return null;
			}
			else
			{
				// This is a linear search over allAppointments. For a DataRowView, a match is either the view
				// itself or its underlying DataRow, so callers may pass either one.
				foreach (ScheduleAppointment row in this.allAppointments)
				{
					object dataItem = row.DataRow;
					if (dataItem is DataRowView)
					{
						if (dataItem.Equals(dataRow))
						{
							return row;
						}
						else if (((DataRowView) dataItem).Row.Equals(dataRow))
						{
							return row;
						}
					}
					else
					{
						if (dataRow.Equals(dataItem))
						{
							return row;
						}
					}
				}
				return null;
			}
		}
        
		/// <summary>
		/// Represents the filter condition applied to the appointments that belongs to the Schedule.
		/// </summary>
		/// <remarks>
		/// Gets or sets a filter to determine which <b>appointments</b> are shown in the Schedule.
		/// <para>
        /// The <b>FilterCondition</b> property can be assigned either to a <see cref="Janus.Windows.Schedule.ScheduleFilterCondition"/>
		/// or a <see cref="Janus.Windows.Schedule.ScheduleStoredFilter"/> object.
        /// When assigned to a <see cref="Janus.Windows.Schedule.ScheduleFilterCondition"/>, the <b>FilterCondition</b>
        /// property will contain the <see cref="Janus.Windows.Schedule.ScheduleFilterCondition"/> object itself.
		/// </para>
		/// <para>
        /// When a <see cref="Janus.Windows.Schedule.ScheduleStoredFilter"/> object
        /// is assigned to the <b>FilterCondition</b> property,
        /// the <see cref="ScheduleFilterCondition"/> object exposed by the
        /// <see cref="ScheduleStoredFilter.ScheduleFilterCondition"/> property will
        /// be applied to filter the <see cref="ScheduleAppointment"/> of the <b>Schedule</b>.
        /// The <b>Name</b> property of the <see cref="ScheduleStoredFilter"/> object can
        /// be used to identify the <b>FilterCondition</b> applied.
		/// </para>
		/// </remarks>
		[DefaultValue(null)]
		[Editor(typeof(Design.TableFilterConditionEditor), typeof(UITypeEditor))]
        [TypeConverter(typeof(Design.TableFilterConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Description("Represents the filter condition applied to the appointments that belongs to the Schedule.")]
		public IFilterCondition FilterCondition
		{
			get
			{
				return this.filterCondition;
			}
			set
			{
				// The ownership check runs before anything changes, so a condition whose fields do
				// not match this schedule throws and leaves the current filter in place.
				if (value != null)
				{
					ScheduleFilterCondition fc = value.FilterCondition;
					if (fc != null && !(fc.IsSourceChangeable(this)))
					{
						throw new InvalidOperationException("The specified FilterCondition cannot belong to this Schedule. The collections of ScheduleFields of the FilterCondition is not matching the collection of fields of the ScheduleAppointmentCollection.");
					}
				}

				if (this.filterCondition != value)
				{
					// Any IFilterCondition that is not a ScheduleFilterCondition is cast to
					// ScheduleStoredFilter, so other implementations throw InvalidCastException
					// here or below.
					if (this.filterCondition != null)
					{
                        // Mark this as not belonging to the Schedule.
						if (this.filterCondition is ScheduleFilterCondition)
						{
							((ScheduleFilterCondition)this.filterCondition).owner = null;
						}
						else
						{
							((ScheduleStoredFilter)this.filterCondition).Applied = false;
						}
					}


					CancelEventArgs cancelEvent = new CancelEventArgs();

					this.OnApplyingFilter(cancelEvent);

					// A cancelled ApplyingFilter leaves filterCondition unchanged, and FilterApplied is not
					// raised.
					if (!cancelEvent.Cancel)
					{
						this.filterCondition = value;

                        // Mark the new FilterCondition as belonging to this object.
                        if (this.filterCondition != null)
                        {
                            if (this.filterCondition is ScheduleFilterCondition)
                            {
                                ((ScheduleFilterCondition) this.filterCondition).owner =  this;
                            }
                            else
                            {
                                ((ScheduleStoredFilter) this.filterCondition).Applied = true;
                            }
                        }

						// The filter is applied to the appointments only when a list manager
						// exists, but FilterApplied is raised either way.
						if (this.listManager != null)
						{
							this.ResolveResolution();
						}

						this.OnFilterApplied(System.EventArgs.Empty);
					}
				}
			}
		}

        internal bool EvaluateFilterCondition(ScheduleAppointment rk)
        {
	        // With no condition applied, every appointment passes.
	        if(this.FilterConditionApplied != null)
	        {
	            if(!this.FilterConditionApplied.Execute(rk))
	            {
	                return false;
	            }
	        }

            return true;
        }

        /// <summary>
        /// Gets the Filter Condition applied to filter the <see cref="ScheduleAppointment"/> of the <b>Schedule</b>.
        /// </summary>
        /// <value>The FilterCondition instance that is being applied.</value>
        /// <remarks>
        /// The <see cref="FilterConditionApplied"/> property returns the <see cref="ScheduleFilterCondition"/> being applied
        /// in the Schedule. It is useful when the <see cref="FilterCondition"/> property
        /// is set to a <see cref="ScheduleStoredFilter"/> object to get the condition being applied.
        /// <para>
        /// When the <see cref="FilterCondition"/> property is set to a <see cref="ScheduleFilterCondition"/> object.
        /// the <see cref="FilterConditionApplied"/> property will return the same <see cref="FilterCondition"/> value.
        /// </para>
        /// </remarks>
        [Browsable(false)]
        public ScheduleFilterCondition FilterConditionApplied
        {
            get
            {
                // For a ScheduleStoredFilter this returns the condition the stored filter exposes,
                // not the stored filter itself.
                if (this.filterCondition != null)
                {
                    return this.filterCondition.FilterCondition;
                }
                return null;
            }
        }

		/// <summary>
		/// Reloads the records of the current data source and then re-applies the sorting and filtering.
		/// </summary>
        public void Refetch()
        {
            // Under AutoMapFields the internal table is the only store, so there is nothing to
            // refetch and this does nothing.
            if(!this.AutoMapFields)
            {
                this.LoadAppointments();
            }
        }
	}
}
