using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Janus.Windows.Schedule.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;


namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Defines the Schedule Control
    /// </summary>
    public partial class Schedule : ScrollableBase,
        ISupportInitialize,
        IJanusControl
    {
        /// <summary>
        /// Writes the values of the editing appointment back to its bound list item
        /// </summary>
        private void AddEditingAppointment(ScheduleAppointment appointment)
        {
            if (!dragStarted)
            {
                if (listManager != null)
                {
                    // An occurrence isn't stored in the DataBinding: cancel the edit
                    if (appointment.RecurrenceState == RecurrenceState.Occurrence)
                    {
                        // The edit is cancelled before handleListChange is touched, so this return leaves handleListChange
                        // as it was.
                        appointment.CancelRowEdit();
                        return;
                    }


                    // handleListChange gates UpdateBindingItem in both change handlers. Clearing it stops the
                    // change notifications raised by the writes below from reading the item back
                    // into this appointment. It is set again at the end.
                    handleListChange = false;

                    object view;

                    // Use the bound item of the appointment when it is known
                    if (appointment.dataRow != null)
                        view = appointment.dataRow;
                    else
                        view = listManager.List[appointment.dataRowIndex];

                    // BeginEdit and EndEdit are called under the same condition, so an edit opened
                    // here is always closed here.
                    if (!appointment.IsEditing && view is IEditableObject)
                        ((IEditableObject)(view)).BeginEdit();

                    if (startTimeProperty != null)
                        startTimeProperty.SetValue(view, appointment.StartTime);

                    if (endTimeProperty != null)
                        endTimeProperty.SetValue(view, appointment.EndTime);

                    // Start and end are written whenever their descriptors exist, while text,
                    // description and owner are written only to writable properties.
                    if (textProperty != null && !textProperty.IsReadOnly)
                        textProperty.SetValue(view, appointment.Text);

                    if (descriptionProperty != null && !descriptionProperty.IsReadOnly)
                        descriptionProperty.SetValue(view, appointment.Description);

                    if (ownerProperty != null && !ownerProperty.IsReadOnly)
                    {
                        // A null owner isn't written, so the item keeps its previous owner value.
                        object owner = appointment.Owner;
                        if (owner != null)
                            ownerProperty.SetValue(view, owner);
                    }

                    if (!appointment.IsEditing && view is IEditableObject)
                        ((IEditableObject)(view)).EndEdit();

                    //Check for Filter
                    if (FilterConditionApplied != null)
                    {
                        // The appointment is given this control as its Schedule before the filter
                        // is evaluated.
                        if (appointment.Schedule == null)
                            appointment.schedule = this;

                        // An appointment that fails the filter is taken out of appointments, and one that
                        // passes is put into appointments when it is absent.
                        bool IsEvalAfterFilter = FilterConditionApplied.Execute(appointment);

                        if (!IsEvalAfterFilter)
                        {
                            if (appointments.Contains(appointment))
                            {
                                // removingByFilter is raised only while appointments.Detach runs, and schedule is assigned again
                                // afterwards.
                                appointment.removingByFilter = true;
                                appointments.Detach(appointment);

                                appointment.schedule = this;
                                appointment.removingByFilter = false;
                            }
                        }
                        else
                        {
                            if (!appointments.Contains(appointment))
                            {
                                appointments.AddInternal(appointment);
                                appointment.schedule = null;
                            }
                        }
                    }

                    // Calls End Edit
                    if (!appointment.IsEditing)
                        listManager.EndCurrentEdit();
                }

                // This runs even when listManager is null, so handleListChange is always true once this branch ends.
                handleListChange = true;
            }
        }
        /// <summary>
        /// Returns the ScheduleAppointment correspondent to the specified <param name="listPosition" />
        /// </summary>
        /// <param name="listPosition">the listPosition correspondent to the appointment to return</param>
        /// <returns></returns>
        private ScheduleAppointment GetItemAtPosition(int listPosition)
        {
            // This is a linear search by list position. The first match wins, and null means no
            // appointment has that position.
            foreach (ScheduleAppointment appointment in allAppointments)
                if (appointment.dataRowIndex == listPosition)
                    return appointment;

            return null;
        }

        /// <summary>
        /// Updates an appointment from the DataSource attached at the specified <param name="listPosition" />
        /// </summary>
        /// <param name="listPosition">Specifies the DataSource position of the item to update</param>
        private void UpdateBindingItem(int listPosition)
        {
            ScheduleAppointment updateAppointment = GetItemAtPosition(listPosition);

            // Nothing is updated when no appointment has this list position or no start property
            // is bound.
            if (updateAppointment != null && startTimeProperty != null)
            {
                object objStart;
                object objEnd;
                object objSubject;
                object objDescription;

                // The appointment's current values are the defaults. A field without a descriptor,
                // or whose value is null or DBNull, keeps what the appointment already has. The
                // owner is the exception: when ownerProperty is set, a null or DBNull value clears it.
                object objOwner = updateAppointment.customObject;

                DateTime startTime = updateAppointment.startTime;
                DateTime endTime = updateAppointment.endTime;
                string subject = updateAppointment.text;
                string description = updateAppointment.description;

                objStart = startTimeProperty.GetValue(listManager.List[listPosition]);
                // The start property must hold a DateTime, null or DBNull, because any other type
                // fails the unboxing cast. The same holds for the end property.
                if (objStart != null && objStart != DBNull.Value)
                    startTime = (DateTime)objStart;

                if (endTimeProperty != null)
                {
                    objEnd = endTimeProperty.GetValue(listManager.List[listPosition]);
                    if (objEnd != null && objEnd != DBNull.Value)
                        endTime = (DateTime)objEnd;
                }

                if (textProperty != null)
                {
                    objSubject = textProperty.GetValue(listManager.List[listPosition]);
                    if (objSubject != null && objSubject != DBNull.Value)
                        subject = (string)objSubject;
                }

                if (descriptionProperty != null)
                {
                    objDescription = descriptionProperty.GetValue(listManager.List[listPosition]);
                    if (objDescription != null && objDescription != DBNull.Value)
                        description = (string)objDescription;
                }

                if (ownerProperty != null)
                {
                    objOwner = ownerProperty.GetValue(listManager.List[listPosition]);
                    if (objOwner == DBNull.Value)
                        objOwner = null;
                }

                if (settingsProperty != null)
                {
                    object property = settingsProperty.GetValue(listManager.List[listPosition]);
                    // Only a non-empty string is applied. An empty string, null or another type
                    // leaves the appointment's value as it is.
                    if (property != null && property.GetType() == typeof(string))
                    {
                        string setTings = (string)property;
                        if (setTings.Length > 0)
                        {
                            // A settings string that can't be applied is ignored, and the
                            // appointment keeps its previous settings.
                            try
                            {
                                updateAppointment.SettingsInfo = (string)property;
                            }
                            catch { }
                        }
                    }
                }

                if (recurrenceInfoProperty != null)
                {
                    object property = recurrenceInfoProperty.GetValue(listManager.List[listPosition]);
                    if (property != null && property.GetType() == typeof(string))
                    {
                        string recurrenceSettings = (string)property;
                        if (recurrenceSettings.Length > 0)
                        {
                            try
                            {
                                // Unlike the settings above, a recurrence string that fails to
                                // apply clears the recurrence pattern.
                                updateAppointment.RecurrencePatternInfo = (string)property;
                            }
                            catch
                            {
                                updateAppointment.RecurrencePattern = null;
                            }
                        }
                    }
                }

                // All values are applied in one call after every field has been read.
                updateAppointment.SetRowValues(startTime, endTime, subject, objOwner, description);

                if (FilterConditionApplied != null)
                {
                    if (updateAppointment.Schedule == null)
                        updateAppointment.schedule = this;

                    if (!FilterConditionApplied.Execute(updateAppointment))
                    {
                        if (appointments.Contains(updateAppointment))
                        {
                            updateAppointment.removingByFilter = true;
                            appointments.Detach(updateAppointment);

                            updateAppointment.schedule = this;
                            updateAppointment.removingByFilter = false;
                        }
                    }
                    else
                    {
                        if (!appointments.Contains(updateAppointment))
                        {
                            appointments.AddInternal(updateAppointment);
                            updateAppointment.schedule = null;
                        }
                    }
                }

                appointmentsLayoutDirty = true;
                layoutDirty = true;

                Invalidate();
            }

        }

        /// <summary>
        /// Delete an appointment from the DataSource attached at the specified <param name="listPosition" />
        /// </summary>
        /// <param name="listPosition">Specifies the DataSource position of the item to update</param>
        private void DeleteBindingItem(int listPosition)
        {
            ScheduleAppointment deleteAppointment = GetItemAtPosition(listPosition);
            if (deleteAppointment != null)
            {
                appointmentsLayoutDirty = true;

                // The appointment is removed from both appointments and allAppointments.
                appointments.Detach(deleteAppointment);
                allAppointments.Detach(deleteAppointment);
                layoutDirty = true;

                Invalidate();
            }
        }


        #region IBindableComponent data binding operation methods

        internal bool DoesListSupportChangeNotification()
        {
            // A null list, or any list that isn't an IBindingList, counts as not notifying.
            if (ListManager.List == null)
                return false;

            if (!(typeof(IBindingList).IsAssignableFrom(ListManager.List.GetType())))
            {
                return false;
            }

            return ((IBindingList)ListManager.List).SupportsChangeNotification;
        }

        /// <summary>
        /// Manages the ItemChanged trigger from the dataSource object
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="ev"></param>
        private void _ItemChanged(object sender, ItemChangedEventArgs ev)
        {
            // With a change-notifying list, a single-item change is left to _ListChanged, which
            // handles ItemChanged itself. Handling it here as well would update the appointment
            // twice.
            if (ev.Index != -1)
            {
                if (DoesListSupportChangeNotification())
                    return;

                if (handleListChange)
                    UpdateBindingItem(ev.Index);
            }
            else
            {
                if (DoesListSupportChangeNotification())
                {
                    // With a notifying list, a rebuild happens here only when the list differs
                    // from dataList. A reset of the same list arrives through _ListChanged as Reset.
                    if (ListManager.List != dataList)
                    {
                        appointments.DetachAll();
                        allAppointments.DetachAll();
                        dataBinding = true;
                        RefreshData();
                        dataBinding = false;
                    }
                }

                else
                {
                    // Clear both collections
                    appointments.DetachAll();
                    allAppointments.DetachAll();

                    // dataBinding is raised only for the duration of RefreshData().
                    dataBinding = true;
                    RefreshData();
                    dataBinding = false;
                }
            }
        }

        /// <summary>
        /// Manages the ListChanged trigger from the dataSource object
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="ev"></param>
        private void _ListChanged(object sender, ListChangedEventArgs ev)
        {
            // Other change types, such as property descriptor changes, are ignored.
            switch (ev.ListChangedType)
            {
                case ListChangedType.ItemDeleted:
                    // Deletions are ignored while handleListRemove is false.
                    if (!handleListRemove)
                        return;

                    DeleteBindingItem(ev.NewIndex);
                    break;

                case ListChangedType.ItemAdded:
                    if (bindingListChanged)
                    {
                        object addedItem = listManager.List[ev.NewIndex];
                        // A DataRowView still marked IsNew is an uncommitted new row and is not
                        // added yet.
                        if (addedItem is DataRowView)
                        {
                            DataRowView drView = (DataRowView)addedItem;
                            if (drView.IsNew)
                                return;
                        }

                        OnSourceRowAdded(ev.NewIndex);
                    }
                    break;

                case ListChangedType.ItemChanged:
                    if (handleListChange)
                        UpdateBindingItem(ev.NewIndex);
                    break;

                case ListChangedType.ItemMoved:
                    // A move without an old index is handled as an add, including the bindingListChanged check.
                    if (ev.OldIndex < 0)
                        goto case ListChangedType.ItemAdded;

                    allAppointments.Move(ev.OldIndex, ev.NewIndex);
                    break;

                // Resets all
                case ListChangedType.Reset:
                    dataBinding = true;
                    RefreshData();
                    dataBinding = false;
                    break;
            }
        }
        #endregion

        #region IBindableComponent Members

        /// <summary>
        /// Represent the data source that the Schedule is displaying data for
        /// </summary>
        [DefaultValue(null)]
        [RefreshProperties(RefreshProperties.Repaint)]
        [Description("Represent the data source that the Schedule is displaying data for")]
        [TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design")]
        [Category("Data")]
        public object DataSource
        {
            get
            {
                return dataSource;
            }
            set
            {
                SetAutoMapFields(value == null);

                if (value == null)
                    dataSource = null;
                SetDataConnection(value, dataMember, false);
                OnDataSourceChanged(EventArgs.Empty);
                // DataMember is reset to an empty string only after the connection is updated, so
                // clearing the source also clears the member.
                if (value == null)
                    DataMember = "";
            }
        }

        /// <summary>
        /// Binds the Schedule to the specified data source and data member
        /// </summary>
        /// <param name="dataSource"></param>
        /// <param name="dataMember"></param>
        public void SetDataBinding(object dataSource, string dataMember)
        {
            // Because force is true, the connection is rewired even when the source and member are
            // unchanged.
            SetDataConnection(dataSource, new BindingMemberInfo(dataMember), true);
        }

        [DefaultValue("")]
        [Description("The name of a list in a data source from which the control displays its data.")]
        [Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", typeof(UITypeEditor))]
        [Category("Data")]
        public string DataMember
        {
            get
            {
                return dataMember.BindingMember;
            }
            set
            {
                SetDataConnection(dataSource, new BindingMemberInfo(value), false);
            }
        }

        // binding operation helper method
        private void SetDataConnection(object newDataSource, BindingMemberInfo newBindingMemberInfo, bool force)
        {
            if (UsesAutoTable())
                SetAutoMapFields(newDataSource == null);

            if (bindingSuspended)
            {
                // we're currently suspended, so just update the fields and exit.
                dataMember = newBindingMemberInfo;
                dataSource = newDataSource;

                return;
            }

            // Without listManager nothing is wired yet, so the connection is always set up.
            if (listManager == null)
                force = true;

            // When UsesAutoTable() is set, the passed source and member aren't stored, and binding goes
            // through autoTable, which CreateAutoTable() creates when it is missing. Without a BindingContext, a fresh
            // one is used.
            if (!UsesAutoTable())
            {
                bool dataSourceChanged = dataSource != newDataSource;
                bool dataMemberChanged = !dataMember.Equals(newBindingMemberInfo);

                    // update the dataSource and bindingMemberInfo 
                if (force || dataSourceChanged || dataMemberChanged)
                {
                    // unwire the current data source, if any.
                    if (dataSource is IComponent)
                        ((IComponent)dataSource).Disposed -= new EventHandler(DataSource_Disposed);

                    dataSource = newDataSource;
                    dataMember = newBindingMemberInfo;

                        // setup the new dataSourceManager
                    if (dataSource is IComponent)
                        ((IComponent)dataSource).Disposed += new EventHandler(DataSource_Disposed);

                    CurrencyManager newCurrencyManager = null;
                    // Convert.DBNull is treated like null: no currency manager is created, and a
                    // receives null. The source and member must resolve to a list, because for a
                    // non-list object BindingContext returns a PropertyManager and the cast
                    // throws.
                    if (newDataSource != null && BindingContext != null && newDataSource != Convert.DBNull)
                        newCurrencyManager = (CurrencyManager)BindingContext[newDataSource, newBindingMemberInfo.BindingMember];

                    if (!ReferenceEquals(currencyManager, newCurrencyManager))
                        currencyManager = newCurrencyManager;

                    // wire a new one, if any...
                    if (dataSourceChanged || dataMemberChanged || force)
                        SetCurrencyManager(currencyManager);
                }
            }
            else
            {
                if (autoTable == null)
                {
                    force = true;
                    CreateAutoTable();
                }
                if (autoTable != null)
                {
                    if (BindingContext != null)
                    {
                        if (force)
                            SetCurrencyManager((CurrencyManager)BindingContext[autoTable]);
                    }
                    else
                    {
                        BindingContext context = new BindingContext();
                        SetCurrencyManager((CurrencyManager)context[autoTable]);
                    }
                }
            }
        }

        /// <summary>
        /// Clears the binding when the data source is disposed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="ev"></param>
        private void DataSource_Disposed(object sender, EventArgs ev)
        {
            //If it's disposed we can't bind properly anymore
            this.SetDataBinding(null, "");
        }

        // Determines if the given dataSource implements the specified field
        private bool DoesFieldExistOnListOfLists(BindingMemberInfo fieldInfo)
        {
            if (currencyManager == null)
                return false;

            PropertyDescriptorCollection pdc = currencyManager.GetItemProperties();
            int pdcCount = pdc.Count;
            bool fieldExistsOnListOfLists = false;

            for (int j = 0; j < pdcCount; j++)
            {
                // Checks if the descriptor exists on the list of lists
                if (typeof(IList).IsAssignableFrom((pdc[j].PropertyType))
                  && pdc[j].Name.Equals(fieldInfo.BindingField))
                {
                    fieldExistsOnListOfLists = true;
                    break;
                }
            }
            return fieldExistsOnListOfLists;
        }

        // Determines if the given dataSource implements the specified field
        private bool DoesFieldExistOnListOfItems(BindingMemberInfo fieldInfo)
        {
            if (currencyManager == null)
                return false;

            PropertyDescriptorCollection pdc = currencyManager.GetItemProperties();
            int pdcCount = pdc.Count;
            bool fieldExistsOnListOfItems = false;

            for (int j = 0; j < pdcCount; j++)
            {
                // Checks if the descriptor exists on the list of items
                if (!(typeof(IList).IsAssignableFrom((pdc[j].PropertyType)))
                  && string.Compare(pdc[j].Name, fieldInfo.BindingField, true) == 0)
                {
                    fieldExistsOnListOfItems = true;
                    break;
                }
            }
            return fieldExistsOnListOfItems;
        }
        #endregion

        /// <summary>
        /// Represent the CurrencyManager
        /// </summary>
        internal CurrencyManager CurrencyManager
        {
            get
            {
                return currencyManager;
            }
        }

        /// <summary>
        /// Contains a Schedule Fields Collection
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ScheduleFieldCollection Fields
        {
            get
            {
                return fields;
            }
        }

        #region ISerialize Members

        /// <summary>
        /// Each value is written only when it differs from its default, so a layout holds just the
        /// changed settings. For example, BackgroundAlpha is stored only when it isn't 255.
        /// </summary>
        private void ReadFormatStyles(JanusLayoutWriter data)
        {
            if (ShouldSerializeAllDayAreaBackgroundStyle()) data.AddValue("AllDayAreaBackgroundStyle", allDayAreaBackgroundStyle);
            if (ShouldSerializeAlternatingHourBackgroundStyle()) data.AddValue("AlternatingHourBackgroundStyle", alternatingHourBackgroundStyle);
            if (ShouldSerializeAlternatingMonthDaysFormatStyle()) data.AddValue("AlternatingMonthDaysFormatStyle", alternatingMonthDaysFormatStyle);
            if (ShouldSerializeAlternatingWorkingHourBackgroundStyle()) data.AddValue("AlternatingWorkingHourBackgroundStyle", alternatingWorkingHourBackgroundStyle);
            if (ShouldSerializeAppointmentOutLineColor()) data.AddValue("AppointmentOutLineColor", appointmentOutLineColor);
            if (ShouldSerializeAppointmentsFormatStyle()) data.AddValue("AppointmentsFormatStyle", appointmentsFormatStyle);
            if (ShouldSerializeBackColor()) data.AddValue("BackColor", this.BackColor);
            if (ShouldSerializeBlendColor()) data.AddValue("BlendColor", blendColor);
            if (ShouldSerializeDayFont()) data.AddValue("DayFont", dayFont);
            if (ShouldSerializeFlatBorderColor()) data.AddValue("FlatBorderColor", this.FlatBorderColor);
            if (ShouldSerializeGridLineColor()) data.AddValue("GridLineColor", gridColor);
            if (ShouldSerializeHeadersFormatStyle()) data.AddValue("HeadersFormatStyle", headersFormatStyle);
            if (ShouldSerializeHourBackgroundStyle()) data.AddValue("HourBackgroundStyle", hourBackgroundStyle);
            if (ShouldSerializeMonthDaysFormatStyle()) data.AddValue("MonthDaysFormatStyle", monthDaysFormatStyle);
            if (ShouldSerializeMonthFont()) data.AddValue("MonthFont", monthFont);
            if (ShouldSerializeScrollBarStyle()) data.AddValue("ScrollBarStyle", this.ScrollBarStyle);
            if (ShouldSerializeSelectedFormatStyle()) data.AddValue("SelectedFormatStyle", selectedFormatStyle);
            if (ShouldSerializeSelectedInactiveFormatStyle()) data.AddValue("SelectedInactiveFormatStyle", selectedInactiveFormatStyle);
            if (ShouldSerializeTimeNavigatorFormatStyle()) data.AddValue("TimeNavigatorFormatStyle", timeNavigatorFormatStyle);
            if (ShouldSerializeWeekDaysBackgroundStyle()) data.AddValue("WeekDaysBackgroundStyle", weekDaysBackgroundStyle);
            if (ShouldSerializeWeekFont()) data.AddValue("WeekFont", weekFont);
            if (ShouldSerializeWorkingHourBackgroundStyle()) data.AddValue("WorkingHourBackgroundStyle", workingHourBackgroundStyle);
            if (this.VisualStyle != VisualStyle.Standard) data.AddValue("VisualStyle", this.VisualStyle);
            if (VisualStyleAreas.CanSerialize()) data.AddValue("VisualStyleAreas", VisualStyleAreas);
            if (defaultAlpha != 255) data.AddValue("BackgroundAlpha", defaultAlpha);
            if (defaultAlphaMode != AlphaMode.Opaque) data.AddValue("BackgroundAlphaMode", defaultAlphaMode);
            if (defaultBackColorAlphaMode != default(AlphaMode)) data.AddValue("BackColorBlendAlpha", defaultBackColorAlphaMode);
            if (defaultForeColorAlphaMode != default(AlphaMode)) data.AddValue("BlendColorAlpha", defaultForeColorAlphaMode);
            if (this.BackgroundImage != null) data.AddValue("BackgroundImage", this.BackgroundImage);
            if (backgroundImageDrawMode != default(ImageDrawMode)) data.AddValue("BackgroundImageDrawMode", backgroundImageDrawMode);
            if (this.BorderStyle != BorderStyle.SunkenLight3D) data.AddValue("BorderStyle", this.BorderStyle);
            if (clockStyle != ClockStyle.Enhanced) data.AddValue("ClockStyle", clockStyle);
            if (flatBorderAlpha != 0f) data.AddValue("FlatBorderAlpha", flatBorderAlpha);
            if (appearance != Appearance.Light3D) data.AddValue("Appearance", appearance);
            if (!autoNavigate) data.AddValue("AutoNavigate", autoNavigate);
            if (!showAllDayArea) data.AddValue("ColorDate", showAllDayArea);
            if (this.ThemedAreas != ThemedArea.All) data.AddValue("ThemedAreas", this.ThemedAreas);
            if (this.View != default(ScheduleView)) data.AddValue("View", this.View);
            if (ShouldSerializeWatermarkImage()) data.AddValue("WatermarkImage", watermarkImage);
            // Font is saved only when it differs from Control.DefaultFont.
            if (!Font.Equals(Control.DefaultFont))
                data.AddValue("Font", this.Font);
        }
        /// <summary>
        /// Reset comes before DeserializeObject because a layout holds only values that differ from
        /// their defaults (see ReadFormatStyles). A property missing from the layout must fall back
        /// to its default rather than keep its current value.
        /// </summary>
        private void GetFormatStyle(JanusLayoutReader data, string name, ScheduleFormatStyle formatStyle)
        {
            formatStyle.Reset();
            data.DeserializeObject(name, formatStyle);
        }

        #endregion

    }
}
