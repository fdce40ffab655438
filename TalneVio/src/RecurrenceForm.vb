' Loads an appointment's recurrence into option buttons, spinners, combos and day check boxes,
' lets the user edit it, and writes it back as a recurrence pattern. ShowRecurrenceForm is the
' entry point: it fills every panel with defaults from the appointment's start, then overlays any
' stored pattern, and only then picks the visible panel. PopulateCombos runs once from the
' constructor, because both loaders select combo items by index or by item value. mAppointment is
' the state shared with the buttons: OK validates the entries and calls ApplyPattern, Remove
' clears the pattern, and Cancel writes nothing.
Imports Janus.Windows.Schedule

''' <summary>
''' Edits the recurrence of an appointment: the pattern (daily, weekly, monthly or yearly) and its
''' range, or removes the recurrence. For an occurrence the series' pattern is edited.
''' </summary>
Public Class RecurrenceForm

    ''' <summary>
    ''' The appointment being edited. ShowRecurrenceForm sets it, and OK or Remove change it in
    ''' place, so those buttons depend on ShowRecurrenceForm having run first.
    ''' </summary>
    Private mAppointment As ScheduleAppointment
    ''' <summary>
    ''' True while the controls are being filled, so option changes made by the loaders don't switch
    ''' panels part-way through. ShowPatternPanel runs once afterwards instead.
    ''' </summary>
    Private loading As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs before any load, because LoadDefaults and SelectValue choose from these item lists.
        PopulateCombos()
    End Sub

    ''' <summary>
    ''' Shows the appointment's pattern (or one starting on the appointment's day when it does not
    ''' recur) modally. OK leaves the pattern set on the appointment, or removed by Remove
    ''' Recurrence; the answer is read from DialogResult.
    ''' </summary>
    Public Sub ShowRecurrenceForm(ByVal Appointment As ScheduleAppointment)
        mAppointment = Appointment
        loading = True
        ' Defaults go in first so that every panel holds values based on the appointment's date.
        ' LoadPattern then overwrites only the fields of the stored kind; a monthly pattern, for
        ' example, leaves the weekly boxes checked on the start's weekday.
        LoadDefaults(mAppointment.StartTime)
        If mAppointment.RecurrencePattern Is Nothing Then
            ' With no pattern there is nothing to remove.
            cmdRemove.Enabled = False
        Else
            LoadPattern(mAppointment.RecurrencePattern)
        End If
        loading = False
        ShowPatternPanel()
        TalneVioApp.MainForm.DisplayDialogForm(Me)
    End Sub

    Private Sub PopulateCombos()
        ' Items go in from first to last, so index ordinal - 1 gives ordinals 1 to 4. The item
        ' value is the enum value, which ApplyPattern reads back.
        For Each combo As SRCustomControls.SRUIComboBox In New SRCustomControls.SRUIComboBox() {cboMonthOrdinal, cboYearOrdinal}
            combo.Items.Add("first", OccurrenceInMonth.First)
            combo.Items.Add("second", OccurrenceInMonth.Second)
            combo.Items.Add("third", OccurrenceInMonth.Third)
            combo.Items.Add("fourth", OccurrenceInMonth.Fourth)
            combo.Items.Add("last", OccurrenceInMonth.Last)
        Next
        For Each combo As SRCustomControls.SRUIComboBox In New SRCustomControls.SRUIComboBox() {cboMonthWeekday, cboYearWeekday}
            ' Index d is System.DayOfWeek d, from 0 for Sunday to 6 for Saturday, which
            ' LoadDefaults relies on when it sets SelectedIndex to CInt(start.DayOfWeek). The item
            ' value is the schedule flag, and the names follow the current culture.
            For d As Integer = 0 To 6
                combo.Items.Add(Globalization.DateTimeFormatInfo.CurrentInfo.GetDayName(CType(d, System.DayOfWeek)), GetScheduleDay(CType(d, System.DayOfWeek)))
            Next
        Next
        For Each combo As SRCustomControls.SRUIComboBox In New SRCustomControls.SRUIComboBox() {cboYearMonth, cboYearNthMonth}
            ' Index m - 1 holds month m, with m itself as the value, so SelectValue can match
            ' MonthOfYear.
            For m As Integer = 1 To 12
                combo.Items.Add(Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(m), m)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Wednesday, which is 3, gives 2 ^ 3 = 8. The ^ operator yields a Double, which is converted
    ''' back to the enum.
    ''' </summary>
    Private Shared Function GetScheduleDay(ByVal day As System.DayOfWeek) As ScheduleDayOfWeek
        ' Sunday is 1, Monday 2, Tuesday 4 and so on up to Saturday 64.
        Return CType(2 ^ CInt(day), ScheduleDayOfWeek)
    End Function

    ''' <summary>
    ''' A weekly pattern on the appointment's weekday, from its date and with no end.
    ''' </summary>
    Private Sub LoadDefaults(ByVal start As Date)
        ' Gives the week of the month the start falls in: days 1 to 7 give 1 and days 8 to 14 give
        ' 2, so the 17th gives 16 \ 7 + 1 = 3. Days 29 to 31 give 5.
        Dim ordinal As Integer = (start.Day - 1) \ 7 + 1
        ' Only some months have a fifth week, so that case is shown as the last occurrence.
        If ordinal > 4 Then ordinal = OccurrenceInMonth.Last

        ' Every option group gets a value, so whichever kind the user switches to starts from the
        ' appointment's date.
        optWeekly.Checked = True
        optEveryDay.Checked = True
        numDailyInterval.Value = 1
        numWeeklyInterval.Value = 1
        SetWeekDays(GetScheduleDay(start.DayOfWeek))
        optMonthDay.Checked = True
        numMonthDay.Value = start.Day
        numMonthInterval.Value = 1
        cboMonthOrdinal.SelectedIndex = ordinal - 1
        cboMonthWeekday.SelectedIndex = CInt(start.DayOfWeek)
        numMonthNthInterval.Value = 1
        optYearDay.Checked = True
        cboYearMonth.SelectedIndex = start.Month - 1
        numYearDay.Value = start.Day
        cboYearOrdinal.SelectedIndex = ordinal - 1
        cboYearWeekday.SelectedIndex = CInt(start.DayOfWeek)
        cboYearNthMonth.SelectedIndex = start.Month - 1
        jsccPatternStart.Value = start.Date
        optNoEndDate.Checked = True
        numOccurrences.Value = 10
        ' This end date is used only if the user picks End by.
        jsccEndBy.Value = start.Date.AddMonths(3)
    End Sub

    Private Sub LoadPattern(ByVal pattern As RecurrencePattern)
        ' A stored interval of zero or less shows as 1.
        Dim interval As Integer = Math.Max(pattern.Interval, 1)
        Select Case pattern.RecurrenceType
            Case RecurrenceType.Daily
                optDaily.Checked = True
                ' The every-weekday mode has no interval, so the daily spinner keeps its default
                ' of 1.
                If pattern.DailyRecurrenceMode = DailyRecurrenceMode.EveryWeekDay Then
                    optEveryWeekday.Checked = True
                Else
                    optEveryDay.Checked = True
                    numDailyInterval.Value = interval
                End If
            Case RecurrenceType.Weekly
                optWeekly.Checked = True
                numWeeklyInterval.Value = interval
                SetWeekDays(pattern.DayOfWeek)
            Case RecurrenceType.Monthly
                optMonthly.Checked = True
                optMonthDay.Checked = True
                numMonthDay.Value = Math.Max(pattern.DayOfMonth, 1)
                numMonthInterval.Value = interval
            Case RecurrenceType.MonthlyNth
                optMonthly.Checked = True
                optMonthNth.Checked = True
                ' Matched by item value through SelectValue. For the weekday combos the value is
                ' the flag (1, 2, 4 and so on), not the index.
                SelectValue(cboMonthOrdinal, pattern.OccurrenceInMonth)
                ' If the stored mask holds more than one day, no single item matches and the
                ' default weekday stays selected.
                SelectValue(cboMonthWeekday, pattern.DayOfWeek)
                numMonthNthInterval.Value = interval
            Case RecurrenceType.Yearly
                optYearly.Checked = True
                optYearDay.Checked = True
                ' Yearly patterns load no interval; ApplyPattern always writes 1 for them.
                SelectValue(cboYearMonth, pattern.MonthOfYear)
                numYearDay.Value = Math.Max(pattern.DayOfMonth, 1)
            Case RecurrenceType.YearlyNth
                optYearly.Checked = True
                optYearNth.Checked = True
                SelectValue(cboYearOrdinal, pattern.OccurrenceInMonth)
                SelectValue(cboYearWeekday, pattern.DayOfWeek)
                SelectValue(cboYearNthMonth, pattern.MonthOfYear)
        End Select

        ' Date.MinValue counts as unset, so the appointment's date from LoadDefaults stays.
        If pattern.PatternStartDate <> Date.MinValue Then jsccPatternStart.Value = pattern.PatternStartDate
        Select Case pattern.RecurrenceEndMode
            Case RecurrenceEndMode.Occurrences
                optEndAfter.Checked = True
                numOccurrences.Value = Math.Max(pattern.Occurrences, 1)
            Case RecurrenceEndMode.PatternEndDate
                optEndBy.Checked = True
                jsccEndBy.Value = pattern.PatternEndDate
            ' Any other end mode shows as no end date.
            Case Else
                optNoEndDate.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Linear search by value. If nothing matches, the combo keeps whatever was selected before,
    ''' normally the default from LoadDefaults.
    ''' </summary>
    Private Sub SelectValue(ByVal combo As SRCustomControls.SRUIComboBox, ByVal value As Integer)
        For i As Integer = 0 To combo.Items.Count - 1
            If CInt(combo.Items(i).Value) = value Then
                combo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each box is checked when its bit is in the mask; for example, 2 Or 8 = 10 checks Monday and
    ''' Wednesday.
    ''' </summary>
    Private Sub SetWeekDays(ByVal days As ScheduleDayOfWeek)
        chkSunday.Checked = CBool(days And ScheduleDayOfWeek.Sunday)
        chkMonday.Checked = CBool(days And ScheduleDayOfWeek.Monday)
        chkTuesday.Checked = CBool(days And ScheduleDayOfWeek.Tuesday)
        chkWednesday.Checked = CBool(days And ScheduleDayOfWeek.Wednesday)
        chkThursday.Checked = CBool(days And ScheduleDayOfWeek.Thursday)
        chkFriday.Checked = CBool(days And ScheduleDayOfWeek.Friday)
        chkSaturday.Checked = CBool(days And ScheduleDayOfWeek.Saturday)
    End Sub

    ''' <summary>
    ''' The inverse of SetWeekDays. None means no box is checked, which ValidateEntries rejects for
    ''' weekly patterns.
    ''' </summary>
    Private Function GetWeekDays() As ScheduleDayOfWeek
        Dim days As ScheduleDayOfWeek = ScheduleDayOfWeek.None
        If chkSunday.Checked Then days = days Or ScheduleDayOfWeek.Sunday
        If chkMonday.Checked Then days = days Or ScheduleDayOfWeek.Monday
        If chkTuesday.Checked Then days = days Or ScheduleDayOfWeek.Tuesday
        If chkWednesday.Checked Then days = days Or ScheduleDayOfWeek.Wednesday
        If chkThursday.Checked Then days = days Or ScheduleDayOfWeek.Thursday
        If chkFriday.Checked Then days = days Or ScheduleDayOfWeek.Friday
        If chkSaturday.Checked Then days = days Or ScheduleDayOfWeek.Saturday
        Return days
    End Function

    ''' <summary>
    ''' Only the panel of the chosen recurrence kind shows.
    ''' </summary>
    Private Sub ShowPatternPanel()
        pnlDaily.Visible = optDaily.Checked
        pnlWeekly.Visible = optWeekly.Checked
        pnlMonthly.Visible = optMonthly.Checked
        pnlYearly.Visible = optYearly.Checked
    End Sub

    Private Sub optPattern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDaily.CheckedChanged, optWeekly.CheckedChanged, optMonthly.CheckedChanged, optYearly.CheckedChanged
        ' During loading several option buttons change; the panels are updated once, after loading
        ' ends.
        If Not loading Then ShowPatternPanel()
    End Sub

    Private Function ValidateEntries() As Boolean
        ' Only the chosen kind is checked, so empty day boxes matter only when the pattern is
        ' weekly.
        If optWeekly.Checked AndAlso GetWeekDays() = ScheduleDayOfWeek.None Then
            Call [Global].MsgBoxes.StandardMissingInfo("You must choose at least one day of the week.")
            Return False
        End If
        ' Only the dates are compared, so an end date on the start day passes.
        If optEndBy.Checked AndAlso jsccEndBy.Value.Date < jsccPatternStart.Value.Date Then
            Call [Global].MsgBoxes.StandardMissingInfo("The end date cannot be before the start of the recurrence.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the entries into the appointment's pattern; an appointment that does not recur yet
    ''' gets a new pattern, which takes its times from the appointment.
    ''' </summary>
    Private Sub ApplyPattern()
        Dim pattern As RecurrencePattern = mAppointment.RecurrencePattern
        Dim isNew As Boolean = pattern Is Nothing
        ' A new pattern is attached to the appointment only after it is fully set.
        If isNew Then pattern = New RecurrencePattern

        pattern.BeginEdit()
        If optDaily.Checked Then
            pattern.RecurrenceType = RecurrenceType.Daily
            If optEveryWeekday.Checked Then
                pattern.DailyRecurrenceMode = DailyRecurrenceMode.EveryWeekDay
                ' The interval is fixed at 1 here, because the daily spinner applies only to every
                ' N days.
                pattern.Interval = 1
            Else
                pattern.DailyRecurrenceMode = DailyRecurrenceMode.EveryDay
                pattern.Interval = CInt(numDailyInterval.Value)
            End If
        ElseIf optWeekly.Checked Then
            pattern.RecurrenceType = RecurrenceType.Weekly
            pattern.Interval = CInt(numWeeklyInterval.Value)
            pattern.DayOfWeek = GetWeekDays()
        ElseIf optMonthly.Checked Then
            If optMonthDay.Checked Then
                pattern.RecurrenceType = RecurrenceType.Monthly
                pattern.DayOfMonth = CInt(numMonthDay.Value)
                pattern.Interval = CInt(numMonthInterval.Value)
            Else
                pattern.RecurrenceType = RecurrenceType.MonthlyNth
                ' The values set in PopulateCombos are cast back to the library enums.
                pattern.OccurrenceInMonth = CType(cboMonthOrdinal.SelectedItem.Value, OccurrenceInMonth)
                pattern.DayOfWeek = CType(cboMonthWeekday.SelectedItem.Value, ScheduleDayOfWeek)
                pattern.Interval = CInt(numMonthNthInterval.Value)
            End If
        Else
            ' The yearly panel has no interval, so a yearly pattern always recurs every year.
            pattern.Interval = 1
            If optYearDay.Checked Then
                pattern.RecurrenceType = RecurrenceType.Yearly
                pattern.MonthOfYear = CInt(cboYearMonth.SelectedItem.Value)
                pattern.DayOfMonth = CInt(numYearDay.Value)
            Else
                pattern.RecurrenceType = RecurrenceType.YearlyNth
                pattern.OccurrenceInMonth = CType(cboYearOrdinal.SelectedItem.Value, OccurrenceInMonth)
                pattern.DayOfWeek = CType(cboYearWeekday.SelectedItem.Value, ScheduleDayOfWeek)
                pattern.MonthOfYear = CInt(cboYearNthMonth.SelectedItem.Value)
            End If
        End If

        ' Only the date part is stored; the time of day is dropped.
        pattern.PatternStartDate = jsccPatternStart.Value.Date
        If optEndAfter.Checked Then
            pattern.RecurrenceEndMode = RecurrenceEndMode.Occurrences
            pattern.Occurrences = CInt(numOccurrences.Value)
        ElseIf optEndBy.Checked Then
            pattern.RecurrenceEndMode = RecurrenceEndMode.PatternEndDate
            pattern.PatternEndDate = jsccEndBy.Value.Date
        Else
            pattern.RecurrenceEndMode = RecurrenceEndMode.NoEndDate
        End If
        pattern.EndEdit()

        ' An existing pattern was edited in place, so only a new one has to be attached.
        If isNew Then mAppointment.RecurrencePattern = pattern
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' If the entries are invalid, the message is shown, the dialog stays open and the
            ' appointment is untouched.
            If Not ValidateEntries() Then Exit Sub
            ApplyPattern()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' If an error is raised, the dialog stays open without a DialogResult being set.
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The appointment (for an occurrence, its series) stops recurring.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            ' Remove also reports OK, so DialogResult alone does not say whether the pattern was
            ' changed or removed.
            mAppointment.RecurrencePattern = Nothing
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            [Global].ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel changes nothing, because the appointment is written only by ApplyPattern or by
        ' Remove.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
