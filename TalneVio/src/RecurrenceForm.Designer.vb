Partial Class RecurrenceForm
    Inherits SRCustomControls.SRForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpPattern As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optDaily As SRCustomControls.SRRadioButton
    Friend WithEvents optWeekly As SRCustomControls.SRRadioButton
    Friend WithEvents optMonthly As SRCustomControls.SRRadioButton
    Friend WithEvents optYearly As SRCustomControls.SRRadioButton
    Friend WithEvents pnlDaily As System.Windows.Forms.Panel
    Friend WithEvents optEveryDay As SRCustomControls.SRRadioButton
    Friend WithEvents numDailyInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDays As SRCustomControls.SRLabel
    Friend WithEvents optEveryWeekday As SRCustomControls.SRRadioButton
    Friend WithEvents pnlWeekly As System.Windows.Forms.Panel
    Friend WithEvents lblRecurEvery As SRCustomControls.SRLabel
    Friend WithEvents numWeeklyInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWeeksOn As SRCustomControls.SRLabel
    Friend WithEvents chkSunday As SRCustomControls.SRCheckBox
    Friend WithEvents chkMonday As SRCustomControls.SRCheckBox
    Friend WithEvents chkTuesday As SRCustomControls.SRCheckBox
    Friend WithEvents chkWednesday As SRCustomControls.SRCheckBox
    Friend WithEvents chkThursday As SRCustomControls.SRCheckBox
    Friend WithEvents chkFriday As SRCustomControls.SRCheckBox
    Friend WithEvents chkSaturday As SRCustomControls.SRCheckBox
    Friend WithEvents pnlMonthly As System.Windows.Forms.Panel
    Friend WithEvents optMonthDay As SRCustomControls.SRRadioButton
    Friend WithEvents numMonthDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOfEvery1 As SRCustomControls.SRLabel
    Friend WithEvents numMonthInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMonths1 As SRCustomControls.SRLabel
    Friend WithEvents optMonthNth As SRCustomControls.SRRadioButton
    Friend WithEvents cboMonthOrdinal As SRCustomControls.SRUIComboBox
    Friend WithEvents cboMonthWeekday As SRCustomControls.SRUIComboBox
    Friend WithEvents lblOfEvery2 As SRCustomControls.SRLabel
    Friend WithEvents numMonthNthInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMonths2 As SRCustomControls.SRLabel
    Friend WithEvents pnlYearly As System.Windows.Forms.Panel
    Friend WithEvents optYearDay As SRCustomControls.SRRadioButton
    Friend WithEvents cboYearMonth As SRCustomControls.SRUIComboBox
    Friend WithEvents numYearDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents optYearNth As SRCustomControls.SRRadioButton
    Friend WithEvents cboYearOrdinal As SRCustomControls.SRUIComboBox
    Friend WithEvents cboYearWeekday As SRCustomControls.SRUIComboBox
    Friend WithEvents lblOf As SRCustomControls.SRLabel
    Friend WithEvents cboYearNthMonth As SRCustomControls.SRUIComboBox
    Friend WithEvents grpRange As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblStart As SRCustomControls.SRLabel
    Friend WithEvents jsccPatternStart As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents optNoEndDate As SRCustomControls.SRRadioButton
    Friend WithEvents optEndAfter As SRCustomControls.SRRadioButton
    Friend WithEvents numOccurrences As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOccurrences As SRCustomControls.SRLabel
    Friend WithEvents optEndBy As SRCustomControls.SRRadioButton
    Friend WithEvents jsccEndBy As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmdRemove As SRCustomControls.SRButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpPattern = New Janus.Windows.EditControls.UIGroupBox
        Me.optDaily = New SRCustomControls.SRRadioButton
        Me.optWeekly = New SRCustomControls.SRRadioButton
        Me.optMonthly = New SRCustomControls.SRRadioButton
        Me.optYearly = New SRCustomControls.SRRadioButton
        Me.pnlDaily = New System.Windows.Forms.Panel
        Me.optEveryDay = New SRCustomControls.SRRadioButton
        Me.numDailyInterval = New System.Windows.Forms.NumericUpDown
        Me.lblDays = New SRCustomControls.SRLabel
        Me.optEveryWeekday = New SRCustomControls.SRRadioButton
        Me.pnlWeekly = New System.Windows.Forms.Panel
        Me.lblRecurEvery = New SRCustomControls.SRLabel
        Me.numWeeklyInterval = New System.Windows.Forms.NumericUpDown
        Me.lblWeeksOn = New SRCustomControls.SRLabel
        Me.chkSunday = New SRCustomControls.SRCheckBox
        Me.chkMonday = New SRCustomControls.SRCheckBox
        Me.chkTuesday = New SRCustomControls.SRCheckBox
        Me.chkWednesday = New SRCustomControls.SRCheckBox
        Me.chkThursday = New SRCustomControls.SRCheckBox
        Me.chkFriday = New SRCustomControls.SRCheckBox
        Me.chkSaturday = New SRCustomControls.SRCheckBox
        Me.pnlMonthly = New System.Windows.Forms.Panel
        Me.optMonthDay = New SRCustomControls.SRRadioButton
        Me.numMonthDay = New System.Windows.Forms.NumericUpDown
        Me.lblOfEvery1 = New SRCustomControls.SRLabel
        Me.numMonthInterval = New System.Windows.Forms.NumericUpDown
        Me.lblMonths1 = New SRCustomControls.SRLabel
        Me.optMonthNth = New SRCustomControls.SRRadioButton
        Me.cboMonthOrdinal = New SRCustomControls.SRUIComboBox
        Me.cboMonthWeekday = New SRCustomControls.SRUIComboBox
        Me.lblOfEvery2 = New SRCustomControls.SRLabel
        Me.numMonthNthInterval = New System.Windows.Forms.NumericUpDown
        Me.lblMonths2 = New SRCustomControls.SRLabel
        Me.pnlYearly = New System.Windows.Forms.Panel
        Me.optYearDay = New SRCustomControls.SRRadioButton
        Me.cboYearMonth = New SRCustomControls.SRUIComboBox
        Me.numYearDay = New System.Windows.Forms.NumericUpDown
        Me.optYearNth = New SRCustomControls.SRRadioButton
        Me.cboYearOrdinal = New SRCustomControls.SRUIComboBox
        Me.cboYearWeekday = New SRCustomControls.SRUIComboBox
        Me.lblOf = New SRCustomControls.SRLabel
        Me.cboYearNthMonth = New SRCustomControls.SRUIComboBox
        Me.grpRange = New Janus.Windows.EditControls.UIGroupBox
        Me.lblStart = New SRCustomControls.SRLabel
        Me.jsccPatternStart = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.optNoEndDate = New SRCustomControls.SRRadioButton
        Me.optEndAfter = New SRCustomControls.SRRadioButton
        Me.numOccurrences = New System.Windows.Forms.NumericUpDown
        Me.lblOccurrences = New SRCustomControls.SRLabel
        Me.optEndBy = New SRCustomControls.SRRadioButton
        Me.jsccEndBy = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.cmdRemove = New SRCustomControls.SRButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        CType(Me.grpPattern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDailyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWeeklyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMonthDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMonthInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMonthNthInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYearDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOccurrences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPattern.SuspendLayout()
        Me.pnlDaily.SuspendLayout()
        Me.pnlWeekly.SuspendLayout()
        Me.pnlMonthly.SuspendLayout()
        Me.pnlYearly.SuspendLayout()
        Me.grpRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPattern
        '
        Me.grpPattern.Controls.Add(Me.optDaily)
        Me.grpPattern.Controls.Add(Me.optWeekly)
        Me.grpPattern.Controls.Add(Me.optMonthly)
        Me.grpPattern.Controls.Add(Me.optYearly)
        Me.grpPattern.Controls.Add(Me.pnlDaily)
        Me.grpPattern.Controls.Add(Me.pnlWeekly)
        Me.grpPattern.Controls.Add(Me.pnlMonthly)
        Me.grpPattern.Controls.Add(Me.pnlYearly)
        Me.grpPattern.Location = New System.Drawing.Point(8, 8)
        Me.grpPattern.Name = "grpPattern"
        Me.grpPattern.Size = New System.Drawing.Size(440, 140)
        Me.grpPattern.TabIndex = 0
        Me.grpPattern.Text = "Recurrence pattern"
        '
        'optDaily
        '
        Me.optDaily.BackColor = System.Drawing.Color.Transparent
        Me.optDaily.Location = New System.Drawing.Point(8, 20)
        Me.optDaily.Name = "optDaily"
        Me.optDaily.Size = New System.Drawing.Size(80, 20)
        Me.optDaily.TabIndex = 0
        Me.optDaily.Text = "&Daily"
        '
        'optWeekly
        '
        Me.optWeekly.BackColor = System.Drawing.Color.Transparent
        Me.optWeekly.Location = New System.Drawing.Point(8, 44)
        Me.optWeekly.Name = "optWeekly"
        Me.optWeekly.Size = New System.Drawing.Size(80, 20)
        Me.optWeekly.TabIndex = 1
        Me.optWeekly.Text = "&Weekly"
        '
        'optMonthly
        '
        Me.optMonthly.BackColor = System.Drawing.Color.Transparent
        Me.optMonthly.Location = New System.Drawing.Point(8, 68)
        Me.optMonthly.Name = "optMonthly"
        Me.optMonthly.Size = New System.Drawing.Size(80, 20)
        Me.optMonthly.TabIndex = 2
        Me.optMonthly.Text = "&Monthly"
        '
        'optYearly
        '
        Me.optYearly.BackColor = System.Drawing.Color.Transparent
        Me.optYearly.Location = New System.Drawing.Point(8, 92)
        Me.optYearly.Name = "optYearly"
        Me.optYearly.Size = New System.Drawing.Size(80, 20)
        Me.optYearly.TabIndex = 3
        Me.optYearly.Text = "&Yearly"
        '
        'pnlDaily
        '
        Me.pnlDaily.Controls.Add(Me.optEveryDay)
        Me.pnlDaily.Controls.Add(Me.numDailyInterval)
        Me.pnlDaily.Controls.Add(Me.lblDays)
        Me.pnlDaily.Controls.Add(Me.optEveryWeekday)
        Me.pnlDaily.Location = New System.Drawing.Point(96, 16)
        Me.pnlDaily.Name = "pnlDaily"
        Me.pnlDaily.Size = New System.Drawing.Size(336, 116)
        Me.pnlDaily.TabIndex = 4
        '
        'optEveryDay
        '
        Me.optEveryDay.BackColor = System.Drawing.Color.Transparent
        Me.optEveryDay.Location = New System.Drawing.Point(0, 4)
        Me.optEveryDay.Name = "optEveryDay"
        Me.optEveryDay.Size = New System.Drawing.Size(56, 20)
        Me.optEveryDay.TabIndex = 0
        Me.optEveryDay.Text = "Every"
        '
        'numDailyInterval
        '
        Me.numDailyInterval.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numDailyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDailyInterval.Location = New System.Drawing.Point(60, 2)
        Me.numDailyInterval.Name = "numDailyInterval"
        Me.numDailyInterval.Size = New System.Drawing.Size(52, 20)
        Me.numDailyInterval.TabIndex = 1
        '
        'lblDays
        '
        Me.lblDays.Location = New System.Drawing.Point(118, 6)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(80, 16)
        Me.lblDays.TabIndex = 2
        Me.lblDays.Text = "day(s)"
        '
        'optEveryWeekday
        '
        Me.optEveryWeekday.BackColor = System.Drawing.Color.Transparent
        Me.optEveryWeekday.Location = New System.Drawing.Point(0, 32)
        Me.optEveryWeekday.Name = "optEveryWeekday"
        Me.optEveryWeekday.Size = New System.Drawing.Size(160, 20)
        Me.optEveryWeekday.TabIndex = 3
        Me.optEveryWeekday.Text = "Every weekday"
        '
        'pnlWeekly
        '
        Me.pnlWeekly.Controls.Add(Me.lblRecurEvery)
        Me.pnlWeekly.Controls.Add(Me.numWeeklyInterval)
        Me.pnlWeekly.Controls.Add(Me.lblWeeksOn)
        Me.pnlWeekly.Controls.Add(Me.chkSunday)
        Me.pnlWeekly.Controls.Add(Me.chkMonday)
        Me.pnlWeekly.Controls.Add(Me.chkTuesday)
        Me.pnlWeekly.Controls.Add(Me.chkWednesday)
        Me.pnlWeekly.Controls.Add(Me.chkThursday)
        Me.pnlWeekly.Controls.Add(Me.chkFriday)
        Me.pnlWeekly.Controls.Add(Me.chkSaturday)
        Me.pnlWeekly.Location = New System.Drawing.Point(96, 16)
        Me.pnlWeekly.Name = "pnlWeekly"
        Me.pnlWeekly.Size = New System.Drawing.Size(336, 116)
        Me.pnlWeekly.TabIndex = 5
        '
        'lblRecurEvery
        '
        Me.lblRecurEvery.Location = New System.Drawing.Point(0, 6)
        Me.lblRecurEvery.Name = "lblRecurEvery"
        Me.lblRecurEvery.Size = New System.Drawing.Size(70, 16)
        Me.lblRecurEvery.TabIndex = 0
        Me.lblRecurEvery.Text = "Recur every"
        '
        'numWeeklyInterval
        '
        Me.numWeeklyInterval.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numWeeklyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numWeeklyInterval.Location = New System.Drawing.Point(72, 2)
        Me.numWeeklyInterval.Name = "numWeeklyInterval"
        Me.numWeeklyInterval.Size = New System.Drawing.Size(52, 20)
        Me.numWeeklyInterval.TabIndex = 1
        '
        'lblWeeksOn
        '
        Me.lblWeeksOn.Location = New System.Drawing.Point(130, 6)
        Me.lblWeeksOn.Name = "lblWeeksOn"
        Me.lblWeeksOn.Size = New System.Drawing.Size(80, 16)
        Me.lblWeeksOn.TabIndex = 2
        Me.lblWeeksOn.Text = "week(s) on:"
        '
        'chkSunday
        '
        Me.chkSunday.BackColor = System.Drawing.Color.Transparent
        Me.chkSunday.Location = New System.Drawing.Point(0, 32)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(80, 20)
        Me.chkSunday.TabIndex = 3
        Me.chkSunday.Text = "Sunday"
        '
        'chkMonday
        '
        Me.chkMonday.BackColor = System.Drawing.Color.Transparent
        Me.chkMonday.Location = New System.Drawing.Point(84, 32)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(80, 20)
        Me.chkMonday.TabIndex = 4
        Me.chkMonday.Text = "Monday"
        '
        'chkTuesday
        '
        Me.chkTuesday.BackColor = System.Drawing.Color.Transparent
        Me.chkTuesday.Location = New System.Drawing.Point(168, 32)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(80, 20)
        Me.chkTuesday.TabIndex = 5
        Me.chkTuesday.Text = "Tuesday"
        '
        'chkWednesday
        '
        Me.chkWednesday.BackColor = System.Drawing.Color.Transparent
        Me.chkWednesday.Location = New System.Drawing.Point(252, 32)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(84, 20)
        Me.chkWednesday.TabIndex = 6
        Me.chkWednesday.Text = "Wednesday"
        '
        'chkThursday
        '
        Me.chkThursday.BackColor = System.Drawing.Color.Transparent
        Me.chkThursday.Location = New System.Drawing.Point(0, 56)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(80, 20)
        Me.chkThursday.TabIndex = 7
        Me.chkThursday.Text = "Thursday"
        '
        'chkFriday
        '
        Me.chkFriday.BackColor = System.Drawing.Color.Transparent
        Me.chkFriday.Location = New System.Drawing.Point(84, 56)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(80, 20)
        Me.chkFriday.TabIndex = 8
        Me.chkFriday.Text = "Friday"
        '
        'chkSaturday
        '
        Me.chkSaturday.BackColor = System.Drawing.Color.Transparent
        Me.chkSaturday.Location = New System.Drawing.Point(168, 56)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(80, 20)
        Me.chkSaturday.TabIndex = 9
        Me.chkSaturday.Text = "Saturday"
        '
        'pnlMonthly
        '
        Me.pnlMonthly.Controls.Add(Me.optMonthDay)
        Me.pnlMonthly.Controls.Add(Me.numMonthDay)
        Me.pnlMonthly.Controls.Add(Me.lblOfEvery1)
        Me.pnlMonthly.Controls.Add(Me.numMonthInterval)
        Me.pnlMonthly.Controls.Add(Me.lblMonths1)
        Me.pnlMonthly.Controls.Add(Me.optMonthNth)
        Me.pnlMonthly.Controls.Add(Me.cboMonthOrdinal)
        Me.pnlMonthly.Controls.Add(Me.cboMonthWeekday)
        Me.pnlMonthly.Controls.Add(Me.lblOfEvery2)
        Me.pnlMonthly.Controls.Add(Me.numMonthNthInterval)
        Me.pnlMonthly.Controls.Add(Me.lblMonths2)
        Me.pnlMonthly.Location = New System.Drawing.Point(96, 16)
        Me.pnlMonthly.Name = "pnlMonthly"
        Me.pnlMonthly.Size = New System.Drawing.Size(336, 116)
        Me.pnlMonthly.TabIndex = 6
        '
        'optMonthDay
        '
        Me.optMonthDay.BackColor = System.Drawing.Color.Transparent
        Me.optMonthDay.Location = New System.Drawing.Point(0, 4)
        Me.optMonthDay.Name = "optMonthDay"
        Me.optMonthDay.Size = New System.Drawing.Size(52, 20)
        Me.optMonthDay.TabIndex = 0
        Me.optMonthDay.Text = "Day"
        '
        'numMonthDay
        '
        Me.numMonthDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numMonthDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMonthDay.Location = New System.Drawing.Point(56, 2)
        Me.numMonthDay.Name = "numMonthDay"
        Me.numMonthDay.Size = New System.Drawing.Size(48, 20)
        Me.numMonthDay.TabIndex = 1
        '
        'lblOfEvery1
        '
        Me.lblOfEvery1.Location = New System.Drawing.Point(110, 6)
        Me.lblOfEvery1.Name = "lblOfEvery1"
        Me.lblOfEvery1.Size = New System.Drawing.Size(52, 16)
        Me.lblOfEvery1.TabIndex = 2
        Me.lblOfEvery1.Text = "of every"
        '
        'numMonthInterval
        '
        Me.numMonthInterval.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numMonthInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMonthInterval.Location = New System.Drawing.Point(164, 2)
        Me.numMonthInterval.Name = "numMonthInterval"
        Me.numMonthInterval.Size = New System.Drawing.Size(52, 20)
        Me.numMonthInterval.TabIndex = 3
        '
        'lblMonths1
        '
        Me.lblMonths1.Location = New System.Drawing.Point(222, 6)
        Me.lblMonths1.Name = "lblMonths1"
        Me.lblMonths1.Size = New System.Drawing.Size(64, 16)
        Me.lblMonths1.TabIndex = 4
        Me.lblMonths1.Text = "month(s)"
        '
        'optMonthNth
        '
        Me.optMonthNth.BackColor = System.Drawing.Color.Transparent
        Me.optMonthNth.Location = New System.Drawing.Point(0, 36)
        Me.optMonthNth.Name = "optMonthNth"
        Me.optMonthNth.Size = New System.Drawing.Size(52, 20)
        Me.optMonthNth.TabIndex = 5
        Me.optMonthNth.Text = "The"
        '
        'cboMonthOrdinal
        '
        Me.cboMonthOrdinal.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboMonthOrdinal.Location = New System.Drawing.Point(56, 34)
        Me.cboMonthOrdinal.Name = "cboMonthOrdinal"
        Me.cboMonthOrdinal.Size = New System.Drawing.Size(72, 20)
        Me.cboMonthOrdinal.TabIndex = 6
        '
        'cboMonthWeekday
        '
        Me.cboMonthWeekday.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboMonthWeekday.Location = New System.Drawing.Point(132, 34)
        Me.cboMonthWeekday.Name = "cboMonthWeekday"
        Me.cboMonthWeekday.Size = New System.Drawing.Size(100, 20)
        Me.cboMonthWeekday.TabIndex = 7
        '
        'lblOfEvery2
        '
        Me.lblOfEvery2.Location = New System.Drawing.Point(56, 64)
        Me.lblOfEvery2.Name = "lblOfEvery2"
        Me.lblOfEvery2.Size = New System.Drawing.Size(52, 16)
        Me.lblOfEvery2.TabIndex = 8
        Me.lblOfEvery2.Text = "of every"
        '
        'numMonthNthInterval
        '
        Me.numMonthNthInterval.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numMonthNthInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMonthNthInterval.Location = New System.Drawing.Point(110, 62)
        Me.numMonthNthInterval.Name = "numMonthNthInterval"
        Me.numMonthNthInterval.Size = New System.Drawing.Size(52, 20)
        Me.numMonthNthInterval.TabIndex = 9
        '
        'lblMonths2
        '
        Me.lblMonths2.Location = New System.Drawing.Point(168, 64)
        Me.lblMonths2.Name = "lblMonths2"
        Me.lblMonths2.Size = New System.Drawing.Size(64, 16)
        Me.lblMonths2.TabIndex = 10
        Me.lblMonths2.Text = "month(s)"
        '
        'pnlYearly
        '
        Me.pnlYearly.Controls.Add(Me.optYearDay)
        Me.pnlYearly.Controls.Add(Me.cboYearMonth)
        Me.pnlYearly.Controls.Add(Me.numYearDay)
        Me.pnlYearly.Controls.Add(Me.optYearNth)
        Me.pnlYearly.Controls.Add(Me.cboYearOrdinal)
        Me.pnlYearly.Controls.Add(Me.cboYearWeekday)
        Me.pnlYearly.Controls.Add(Me.lblOf)
        Me.pnlYearly.Controls.Add(Me.cboYearNthMonth)
        Me.pnlYearly.Location = New System.Drawing.Point(96, 16)
        Me.pnlYearly.Name = "pnlYearly"
        Me.pnlYearly.Size = New System.Drawing.Size(336, 116)
        Me.pnlYearly.TabIndex = 7
        '
        'optYearDay
        '
        Me.optYearDay.BackColor = System.Drawing.Color.Transparent
        Me.optYearDay.Location = New System.Drawing.Point(0, 4)
        Me.optYearDay.Name = "optYearDay"
        Me.optYearDay.Size = New System.Drawing.Size(52, 20)
        Me.optYearDay.TabIndex = 0
        Me.optYearDay.Text = "Every"
        '
        'cboYearMonth
        '
        Me.cboYearMonth.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboYearMonth.Location = New System.Drawing.Point(56, 2)
        Me.cboYearMonth.Name = "cboYearMonth"
        Me.cboYearMonth.Size = New System.Drawing.Size(100, 20)
        Me.cboYearMonth.TabIndex = 1
        '
        'numYearDay
        '
        Me.numYearDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numYearDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numYearDay.Location = New System.Drawing.Point(160, 2)
        Me.numYearDay.Name = "numYearDay"
        Me.numYearDay.Size = New System.Drawing.Size(48, 20)
        Me.numYearDay.TabIndex = 2
        '
        'optYearNth
        '
        Me.optYearNth.BackColor = System.Drawing.Color.Transparent
        Me.optYearNth.Location = New System.Drawing.Point(0, 36)
        Me.optYearNth.Name = "optYearNth"
        Me.optYearNth.Size = New System.Drawing.Size(52, 20)
        Me.optYearNth.TabIndex = 3
        Me.optYearNth.Text = "The"
        '
        'cboYearOrdinal
        '
        Me.cboYearOrdinal.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboYearOrdinal.Location = New System.Drawing.Point(56, 34)
        Me.cboYearOrdinal.Name = "cboYearOrdinal"
        Me.cboYearOrdinal.Size = New System.Drawing.Size(72, 20)
        Me.cboYearOrdinal.TabIndex = 4
        '
        'cboYearWeekday
        '
        Me.cboYearWeekday.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboYearWeekday.Location = New System.Drawing.Point(132, 34)
        Me.cboYearWeekday.Name = "cboYearWeekday"
        Me.cboYearWeekday.Size = New System.Drawing.Size(100, 20)
        Me.cboYearWeekday.TabIndex = 5
        '
        'lblOf
        '
        Me.lblOf.Location = New System.Drawing.Point(236, 38)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(20, 16)
        Me.lblOf.TabIndex = 6
        Me.lblOf.Text = "of"
        '
        'cboYearNthMonth
        '
        Me.cboYearNthMonth.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboYearNthMonth.Location = New System.Drawing.Point(56, 62)
        Me.cboYearNthMonth.Name = "cboYearNthMonth"
        Me.cboYearNthMonth.Size = New System.Drawing.Size(100, 20)
        Me.cboYearNthMonth.TabIndex = 7
        '
        'grpRange
        '
        Me.grpRange.Controls.Add(Me.lblStart)
        Me.grpRange.Controls.Add(Me.jsccPatternStart)
        Me.grpRange.Controls.Add(Me.optNoEndDate)
        Me.grpRange.Controls.Add(Me.optEndAfter)
        Me.grpRange.Controls.Add(Me.numOccurrences)
        Me.grpRange.Controls.Add(Me.lblOccurrences)
        Me.grpRange.Controls.Add(Me.optEndBy)
        Me.grpRange.Controls.Add(Me.jsccEndBy)
        Me.grpRange.Location = New System.Drawing.Point(8, 156)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Size = New System.Drawing.Size(440, 96)
        Me.grpRange.TabIndex = 1
        Me.grpRange.Text = "Range of recurrence"
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(8, 22)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(44, 16)
        Me.lblStart.TabIndex = 0
        Me.lblStart.Text = "Start:"
        '
        'jsccPatternStart
        '
        Me.jsccPatternStart.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Short
        Me.jsccPatternStart.Location = New System.Drawing.Point(56, 18)
        Me.jsccPatternStart.Name = "jsccPatternStart"
        Me.jsccPatternStart.Size = New System.Drawing.Size(120, 21)
        Me.jsccPatternStart.TabIndex = 1
        '
        'optNoEndDate
        '
        Me.optNoEndDate.BackColor = System.Drawing.Color.Transparent
        Me.optNoEndDate.Location = New System.Drawing.Point(200, 18)
        Me.optNoEndDate.Name = "optNoEndDate"
        Me.optNoEndDate.Size = New System.Drawing.Size(120, 20)
        Me.optNoEndDate.TabIndex = 2
        Me.optNoEndDate.Text = "&No end date"
        '
        'optEndAfter
        '
        Me.optEndAfter.BackColor = System.Drawing.Color.Transparent
        Me.optEndAfter.Location = New System.Drawing.Point(200, 42)
        Me.optEndAfter.Name = "optEndAfter"
        Me.optEndAfter.Size = New System.Drawing.Size(84, 20)
        Me.optEndAfter.TabIndex = 3
        Me.optEndAfter.Text = "End a&fter:"
        '
        'numOccurrences
        '
        Me.numOccurrences.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numOccurrences.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOccurrences.Location = New System.Drawing.Point(290, 40)
        Me.numOccurrences.Name = "numOccurrences"
        Me.numOccurrences.Size = New System.Drawing.Size(52, 20)
        Me.numOccurrences.TabIndex = 4
        '
        'lblOccurrences
        '
        Me.lblOccurrences.Location = New System.Drawing.Point(346, 44)
        Me.lblOccurrences.Name = "lblOccurrences"
        Me.lblOccurrences.Size = New System.Drawing.Size(80, 16)
        Me.lblOccurrences.TabIndex = 5
        Me.lblOccurrences.Text = "occurrences"
        '
        'optEndBy
        '
        Me.optEndBy.BackColor = System.Drawing.Color.Transparent
        Me.optEndBy.Location = New System.Drawing.Point(200, 66)
        Me.optEndBy.Name = "optEndBy"
        Me.optEndBy.Size = New System.Drawing.Size(84, 20)
        Me.optEndBy.TabIndex = 6
        Me.optEndBy.Text = "End &by:"
        '
        'jsccEndBy
        '
        Me.jsccEndBy.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Short
        Me.jsccEndBy.Location = New System.Drawing.Point(290, 64)
        Me.jsccEndBy.Name = "jsccEndBy"
        Me.jsccEndBy.Size = New System.Drawing.Size(120, 21)
        Me.jsccEndBy.TabIndex = 7
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemove.Location = New System.Drawing.Point(8, 262)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(120, 24)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.Text = "&Remove Recurrence"
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdOK.Location = New System.Drawing.Point(292, 262)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(373, 262)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'RecurrenceForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(456, 296)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.grpRange)
        Me.Controls.Add(Me.grpPattern)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecurrenceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Appointment Recurrence"
        CType(Me.grpPattern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDailyInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWeeklyInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMonthDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMonthInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMonthNthInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYearDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOccurrences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPattern.ResumeLayout(False)
        Me.pnlDaily.ResumeLayout(False)
        Me.pnlWeekly.ResumeLayout(False)
        Me.pnlMonthly.ResumeLayout(False)
        Me.pnlYearly.ResumeLayout(False)
        Me.grpRange.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
