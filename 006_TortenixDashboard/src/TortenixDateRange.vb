' A user control for choosing a reporting period in one of four modes, each with a radio button, a
' tab and its own provision-type combo: a provision type with academic year (and term), a free
' date range, a week starting on Sunday, or a single as-at date. Callers normally call
' ValidateDateRange, then read FromDate, ToDate or ToDatePlusOne, their string forms, and
' getDateRangeString for a caption. ProvisionType holds the id chosen in the combo of the active
' mode. DateChanged is raised whenever the effective period may have changed. Load fills every
' combo before attaching several handlers, so the initial setup does not run them.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Public Class TortenixDateRange
    Private m_Title As String
    ''' <summary>
    ''' The period type code drives which year and period controls are shown: "T" shows the year and
    ''' period combos, "A" only the year, "U" neither. It defaults to "T", and ChangeProvisionType
    ''' overwrites it from the selected provision type.
    ''' </summary>
    Private m_ProvisionPeriodType As String = "T"
    Public Event DateChanged As EventHandler
    ''' <summary>
    ''' Holds the id from the provision-type combo of whichever radio is checked. It stays
    ''' Guid.Empty until a combo with rows has been selected.
    ''' </summary>
    Public Property ProvisionType As Guid = Guid.Empty

    Public Property ProvisionPeriodType() As String
        Get
            Return m_ProvisionPeriodType
        End Get
        Set(value As String)
            ' The setter only acts when the code changes. A code other than "T", "A" or "U" is
            ' stored but leaves visibility as it was.
            If m_ProvisionPeriodType <> value Then
                m_ProvisionPeriodType = value
                Select Case m_ProvisionPeriodType
                    Case "T"
                        cbxPeriodYear.Visible = True
                        cbxProvisionPeriod.Visible = True
                        lblProvisionPeriod.Visible = True
                    Case "A"
                        cbxPeriodYear.Visible = True
                        cbxProvisionPeriod.Visible = False
                        lblProvisionPeriod.Visible = False
                    Case "U"
                        cbxPeriodYear.Visible = False
                        cbxProvisionPeriod.Visible = False
                        lblProvisionPeriod.Visible = False
                End Select
            End If
        End Set
    End Property
    Public Property WeekStartVisible As Boolean
        Get
            Return rdoWeek.Visible
        End Get
        Set(value As Boolean)
            ' DoEvents lets the form repaint the change at once.
            rdoWeek.Visible = value
            Application.DoEvents()
        End Set
    End Property

    Public Property WeekStartDescription As String
        Get
            Return rdoWeek.Text
        End Get
        Set(value As String)
            ' Each caption setter suspends layout around the text change and calls DoEvents so the
            ' new caption is laid out and painted immediately.
            rdoWeek.SuspendLayout()
            rdoWeek.Text = value
            rdoWeek.ResumeLayout()
            Application.DoEvents()
        End Set
    End Property
    Public Property CalendarDateRangeDescription As String
        Get
            Return rdoProvisionType.Text
        End Get
        Set(value As String)
            rdoProvisionType.SuspendLayout()
            rdoProvisionType.Text = value
            rdoProvisionType.ResumeLayout()
            Application.DoEvents()
        End Set
    End Property
    Public Property DateRangeDescription As String
        Get
            Return rdoDateRange.Text
        End Get
        Set(value As String)
            rdoDateRange.SuspendLayout()
            rdoDateRange.Text = value
            rdoDateRange.ResumeLayout()
            Application.DoEvents()
        End Set
    End Property
    Public Property SpecificDateDescription As String
        Get
            Return rdoSpecificDate.Text
        End Get
        Set(value As String)
            rdoSpecificDate.SuspendLayout()
            rdoSpecificDate.Text = value
            rdoSpecificDate.ResumeLayout()
            Application.DoEvents()
        End Set
    End Property

    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            m_Title = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the list of every Sunday in the academic year that starts on the 1st of
    ''' StartAcademicYearMonth of the given year. For example, with start month 9 and year 2023 it
    ''' covers 1 Sep 2023 up to 31 Aug 2024.
    ''' </summary>
    Private Sub PopulateWeekStartCombo(ByVal year As Short)
        Dim min = New Date(year, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
        Dim max = min.AddMonths(12).AddDays(-1)

        ' The combo is detached from its old table before it is rebound to the new one below.
        cbxWeekStart.DataSource = Nothing

        Dim weekstarts = New DataTable()
        weekstarts.Columns.Add("WeekStart", GetType(Date))
        Dim selectweekstart As Date = Date.MinValue
        ' The loop steps one day at a time until it reaches the first Sunday, then jumps a week at
        ' a time.
        While (min < max)
            If min.DayOfWeek = DayOfWeek.Sunday Then
                weekstarts.Rows.Add(min)
                ' The first Sunday is the default. Each later Sunday in the current calendar year
                ' that is before today replaces it, so the last such Sunday wins. For example, on
                ' 10 Mar 2024 it is 3 Mar 2024. A Sunday that is today is not chosen because the
                ' comparison is strict.
                If selectweekstart = Date.MinValue Then
                    selectweekstart = min
                ElseIf min.Year = Now.Year AndAlso min < Now.Date Then
                    selectweekstart = min
                End If
                min = min.AddDays(7)
            Else
                min = min.AddDays(1)
            End If
        End While

        cbxWeekStart.DisplayMember = "WeekStart"
        cbxWeekStart.ValueMember = "WeekStart"
        cbxWeekStart.DataSource = weekstarts
        cbxWeekStart.Value = selectweekstart
        cbxWeekStart.DisplayLayout.Bands(0).ColHeadersVisible = False

        ' The week list and selection have just changed, so listeners are told.
        RaiseEvent DateChanged(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Attached in Load only after setup. It ignores text that is not a list item and changes made
    ''' while the calendar radio is unchecked.
    ''' </summary>
    Private Sub cbxProvisionType_ValueChanged(sender As Object, e As System.EventArgs)
        If cbxProvisionType.IsItemInList AndAlso rdoProvisionType.Checked Then
            ' ProvisionType is set first so DateChanged listeners raised by ChangeProvisionType
            ' read the new value.
            Me.ProvisionType = CType(cbxProvisionType.Value, Guid)
            ChangeProvisionType()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the calendar combo, this handler and the next two only update ProvisionType and raise
    ''' no DateChanged.
    ''' </summary>
    Private Sub cbxProvisionTypeDateRange_ValueChanged(sender As Object, e As System.EventArgs) Handles cbxProvisionTypeDateRange.ValueChanged
        If cbxProvisionTypeDateRange.IsItemInList AndAlso rdoDateRange.Checked Then
            Me.ProvisionType = CType(cbxProvisionTypeDateRange.Value, Guid)
        End If
    End Sub

    Private Sub cbxProvisionTypeWeek_ValueChanged(sender As Object, e As System.EventArgs) Handles cbxProvisionTypeWeek.ValueChanged
        If cbxProvisionTypeWeek.IsItemInList AndAlso rdoWeek.Checked Then
            Me.ProvisionType = CType(cbxProvisionTypeWeek.Value, Guid)
        End If
    End Sub

    Private Sub cbxProvisionTypeAsAtDate_ValueChanged(sender As Object, e As System.EventArgs) Handles cbxProvisionTypeAsAtDate.ValueChanged
        If cbxProvisionTypeAsAtDate.IsItemInList AndAlso rdoSpecificDate.Checked Then
            Me.ProvisionType = CType(cbxProvisionTypeAsAtDate.Value, Guid)
        End If
    End Sub


    ''' <summary>
    ''' For "T" it reloads the periods for the chosen provision type and year. It hides the period
    ''' controls when there are none; otherwise it selects the current period. DateChanged is raised
    ''' for every period type, with the combo as sender.
    ''' </summary>
    Private Sub cbxPeriodYear_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxPeriodYear.IsItemInList Then
            If m_ProvisionPeriodType = "T" Then
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
                If cbxProvisionPeriod.DataSource.count = 0 Then
                    cbxProvisionPeriod.Visible = False
                    lblProvisionPeriod.Visible = False
                Else
                    cbxProvisionPeriod.Visible = True
                    lblProvisionPeriod.Visible = True
                    SetCurrentPeriod()
                End If
            End If
            RaiseEvent DateChanged(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all four radios. It acts on whichever radio is checked now, with the
    ''' specific-date tab as the fallback. It shows that mode's tab, resets the mode's
    ''' provision-type combo to its first row and copies that id into ProvisionType.
    ''' </summary>
    Private Sub rdo_ValueChanged(sender As Object, e As EventArgs) Handles rdoProvisionType.CheckedChanged, rdoSpecificDate.CheckedChanged, rdoDateRange.CheckedChanged, rdoWeek.CheckedChanged
        If rdoDateRange.Checked Then
            tcMain.Tabs("DateRangeTab").Selected = True
            If cbxProvisionTypeDateRange.DataSource IsNot Nothing AndAlso cbxProvisionTypeDateRange.DataSource.Count > 0 Then
                cbxProvisionTypeDateRange.SelectedRow = cbxProvisionTypeDateRange.Rows(0)
                Me.ProvisionType = CType(cbxProvisionTypeDateRange.Value, Guid)
            End If
        ElseIf rdoProvisionType.Checked Then
            tcMain.Tabs("CalendarTab").Selected = True
            If cbxProvisionType.DataSource IsNot Nothing AndAlso cbxProvisionType.DataSource.Count > 0 Then
                cbxProvisionType.SelectedRow = cbxProvisionType.Rows(0)
                Me.ProvisionType = CType(cbxProvisionType.Value, Guid)
            End If
        ElseIf rdoWeek.Checked Then
            tcMain.Tabs("WeekTab").Selected = True
            If cbxProvisionTypeWeek.DataSource IsNot Nothing AndAlso cbxProvisionTypeWeek.DataSource.Count > 0 Then
                cbxProvisionTypeWeek.SelectedRow = cbxProvisionTypeWeek.Rows(0)
                Me.ProvisionType = CType(cbxProvisionTypeWeek.Value, Guid)
            End If
        Else
            tcMain.Tabs("SpecificDateTab").Selected = True
            If cbxProvisionTypeAsAtDate.DataSource IsNot Nothing AndAlso cbxProvisionTypeAsAtDate.DataSource.Count > 0 Then
                cbxProvisionTypeAsAtDate.SelectedRow = cbxProvisionTypeAsAtDate.Rows(0)
                Me.ProvisionType = CType(cbxProvisionTypeAsAtDate.Value, Guid)
            End If
        End If
        RaiseEvent DateChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, showing a message titled with Title.
    ''' Week and specific-date modes are not checked here. The term is required only when the period
    ''' type is "T".
    ''' </summary>
    Public Function ValidateDateRange() As Boolean
        If rdoProvisionType.Checked AndAlso cbxProvisionType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Provision Type", Me.m_Title)
            Return False
        End If
        If rdoProvisionType.Checked AndAlso cbxPeriodYear.Value Is Nothing Then
            CoreFunctions.ShowMessage("Please select an academic year", Me.m_Title)
            Return False
        End If
        If rdoProvisionType.Checked AndAlso m_ProvisionPeriodType = "T" AndAlso cbxProvisionPeriod.Value Is Nothing Then
            CoreFunctions.ShowMessage("Please select an academic term", Me.m_Title)
            Return False
        End If
        If rdoDateRange.Checked AndAlso (dtpFromDate.Value Is Nothing OrElse dtpToDate.Value Is Nothing) Then
            CoreFunctions.ShowErrorMessage("Please select a date range", Me.m_Title)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is typed Object. In "T" mode with year 2023 it
    ''' reads "for &lt;period text&gt; 2023/2024"; other calendar period types give "for 2023".
    ''' </summary>
    Public Function getDateRangeString()
        If rdoDateRange.Checked Then
            Return $"from {Format(dtpFromDate.Value, "dd-MMM-yyyy")} To {Format(dtpToDate.Value, "dd-MMM-yyyy")}"
        ElseIf rdoProvisionType.Checked Then
            If m_ProvisionPeriodType = "T" Then
                Return $"for {cbxProvisionPeriod.Text} {cbxPeriodYear.Value}/{cbxPeriodYear.Value + 1}"
            Else
                Return $"for {cbxPeriodYear.Value}"
            End If
        ElseIf rdoWeek.Checked Then
            Return $"for the week beginning {Format(cbxWeekStart.Value, "dd-MMM-yyyy")}"
        Else
            Return $"as at {Format(dtpAsAtDate.Value, "dd-MMM-yyyy")}"
        End If
    End Function

    ''' <summary>
    ''' Returns the first day of the period for the active mode. In "T" mode a nonzero Rows.Count is
    ''' treated as True. With no rows it returns Date.MinValue. For other calendar period types it
    ''' returns the 1st of the start month in the chosen year.
    ''' </summary>
    Public Function FromDate() As Date
        If rdoDateRange.Checked Then
            Return dtpFromDate.Value.date
        ElseIf rdoProvisionType.Checked Then
            If m_ProvisionPeriodType = "T" Then
                If cbxProvisionPeriod.Rows.Count Then
                    Return cbxProvisionPeriod.SelectedRow.Cells("FromDate").Value.date
                Else
                    Return Date.MinValue
                End If
            Else
                Return New Date(cbxPeriodYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
            End If
        ElseIf rdoWeek.Checked Then
            Return cbxWeekStart.Value
        Else
            Return dtpAsAtDate.Value.date
        End If
    End Function

    ''' <summary>
    ''' Returns the last day of the period, mirroring FromDate mode by mode. Week mode adds 6 days
    ''' to the Sunday, giving the Saturday.
    ''' </summary>
    Public Function ToDate() As Date
        If rdoDateRange.Checked Then
            Return dtpToDate.Value.date
        ElseIf rdoProvisionType.Checked Then
            If m_ProvisionPeriodType = "T" Then
                If cbxProvisionPeriod.Rows.Count Then
                    Return cbxProvisionPeriod.SelectedRow.Cells("ToDate").Value.date
                Else
                    Return Date.MinValue
                End If
            Else
                ' The day before the same start date a year later: with start month 9 and year
                ' 2023 this is 31 Aug 2024.
                Dim FromDate = New Date(cbxPeriodYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
                FromDate = FromDate.AddMonths(12)
                Return FromDate.AddDays(-1)
            End If
        ElseIf rdoWeek.Checked Then
            Dim weekStart = CDate(cbxWeekStart.Value)
            Return weekStart.AddDays(6)
        Else
            Return dtpAsAtDate.Value.date
        End If

    End Function

    ''' <summary>
    ''' Returns the day after ToDate, with time stripped, as an exclusive upper bound. In "T" mode
    ''' it checks SelectedRow rather than Rows.Count, and with no selection it returns one day past
    ''' Date.MinValue.
    ''' </summary>
    Public Function ToDatePlusOne() As Date
        If rdoDateRange.Checked Then
            Dim lastDate = CDate(dtpToDate.Value)
            lastDate = lastDate.Date
            Return lastDate.AddDays(1)
        ElseIf rdoProvisionType.Checked Then
            If m_ProvisionPeriodType = "T" Then
                If cbxProvisionPeriod.SelectedRow Is Nothing Then
                    Return Date.MinValue.AddDays(1)
                End If
                Dim lastDate = CDate(cbxProvisionPeriod.SelectedRow.Cells("ToDate").Value)
                lastDate = lastDate.Date
                Return lastDate.AddDays(1)
            Else
                Dim lastDate = New Date(cbxPeriodYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
                ' The start of the next academic year, one day after ToDate for the same year.
                Return lastDate.AddMonths(12)
            End If
        ElseIf rdoWeek.Checked Then
            Dim lastDate = CDate(cbxWeekStart.Value)
            Return lastDate.AddDays(7)
        Else
            Dim lastDate = CDate(dtpAsAtDate.Value)
            lastDate = lastDate.Date
            Return lastDate.AddDays(1)
        End If

    End Function
    ''' <summary>
    ''' All three string forms use the dd-MMM-yyyy format and follow the active mode through the
    ''' matching date function.
    ''' </summary>
    Public Function FromDateString() As String
        Return Format(FromDate(), "dd-MMM-yyyy")
    End Function
    Public Function ToDateString() As String
        Return Format(ToDate(), "dd-MMM-yyyy")
    End Function
    Public Function ToDatePlusOneString() As String
        Return Format(ToDatePlusOne(), "dd-MMM-yyyy")
    End Function

    ''' <summary>
    ''' Replaces every occurrence of FromString in all four radio captions, then repaints them at
    ''' once.
    ''' </summary>
    Public Sub replaceDateRangeText(ByVal FromString As String, ByVal toText As String)
        rdoProvisionType.Text = rdoProvisionType.Text.Replace(FromString, toText)
        rdoDateRange.Text = rdoDateRange.Text.Replace(FromString, toText)
        rdoSpecificDate.Text = rdoSpecificDate.Text.Replace(FromString, toText)
        rdoWeek.Text = rdoWeek.Text.Replace(FromString, toText)
        rdoProvisionType.Refresh()
        rdoDateRange.Refresh()
        rdoSpecificDate.Refresh()
        rdoWeek.Refresh()
    End Sub


    Private Sub TortenixDateRange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Skipped in the designer so that no lookups run there.
        If Not Me.DesignMode Then
            dtpAsAtDate.Value = Now.Date
            dtpFromDate.Value = Now.Date
            dtpToDate.Value = Now.Date
            ComboLookup.LookupYears(cbxYear)
            Dim year As Short
            ' Picks the academic year that contains today. With start month 9, any date in March
            ' 2024 gives 2023, and October 2024 gives 2024.
            If Now.Month < ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
                year = Now.Year - 1
            Else
                year = Now.Year
            End If
            cbxYear.Value = year
            PopulateWeekStartCombo(year)
            ' Attached only after cbxYear.Value is set, so that assignment does not rebuild the
            ' week list a second time.
            AddHandler cbxYear.ValueChanged, AddressOf cbxYear_ValueChanged


            ComboLookup.LookupYears(cbxPeriodYear)
            ComboLookup.LookupProvisionType(cbxProvisionTypeDateRange)
            ComboLookup.LookupProvisionType(cbxProvisionType)
            ComboLookup.LookupProvisionType(cbxProvisionTypeWeek)
            ComboLookup.LookupProvisionType(cbxProvisionTypeAsAtDate)

            ' The initial ProvisionType comes from the combo of whichever radio is checked when
            ' the control loads.
            If rdoDateRange.Checked Then
                If cbxProvisionTypeDateRange.DataSource IsNot Nothing AndAlso cbxProvisionTypeDateRange.DataSource.Count > 0 Then
                    cbxProvisionTypeDateRange.SelectedRow = cbxProvisionTypeDateRange.Rows(0)
                    Me.ProvisionType = CType(cbxProvisionTypeDateRange.Value, Guid)
                End If
            ElseIf rdoProvisionType.Checked Then
                If cbxProvisionType.DataSource IsNot Nothing AndAlso cbxProvisionType.DataSource.Count > 0 Then
                    cbxProvisionType.SelectedRow = cbxProvisionType.Rows(0)
                    Me.ProvisionType = CType(cbxProvisionType.Value, Guid)
                End If
            ElseIf rdoWeek.Checked Then
                If cbxProvisionTypeWeek.DataSource IsNot Nothing AndAlso cbxProvisionTypeWeek.DataSource.Count > 0 Then
                    cbxProvisionTypeWeek.SelectedRow = cbxProvisionTypeWeek.Rows(0)
                    Me.ProvisionType = CType(cbxProvisionTypeWeek.Value, Guid)
                End If
            Else
                If cbxProvisionTypeAsAtDate.DataSource IsNot Nothing AndAlso cbxProvisionTypeAsAtDate.DataSource.Count > 0 Then
                    cbxProvisionTypeAsAtDate.SelectedRow = cbxProvisionTypeAsAtDate.Rows(0)
                    Me.ProvisionType = CType(cbxProvisionTypeAsAtDate.Value, Guid)
                End If
            End If

            ' A combo with exactly one provision type offers no choice, so it and its label are
            ' hidden. Here each DataSource is expected to be set by the lookups above.
            If cbxProvisionTypeDateRange.DataSource.count = 1 Then
                cbxProvisionTypeDateRange.Visible = False
                lblProvisionTypeDateRange.Visible = False
            End If
            If cbxProvisionType.DataSource.count = 1 Then
                cbxProvisionType.Visible = False
                lblProvision.Visible = False
            End If
            If cbxProvisionTypeWeek.DataSource.count = 1 Then
                cbxProvisionTypeWeek.Visible = False
                lblProvisionTypeWeek.Visible = False
            End If
            If cbxProvisionTypeAsAtDate.DataSource.count = 1 Then
                cbxProvisionTypeAsAtDate.Visible = False
                lblProvisionTypeAsAtDate.Visible = False
            End If

            ' Sets the period type and period list from the initially selected provision type
            ' before the calendar handlers are attached.
            ChangeProvisionType()
            dtpAsAtDate.Value = Now.Date

            ' These handlers are attached last so the selections made above do not trigger them.
            AddHandler cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
            AddHandler cbxPeriodYear.ValueChanged, AddressOf cbxPeriodYear_ValueChanged
        End If
    End Sub
    ''' <summary>
    ''' Looks up the selected provision type record and copies its PeriodType straight into the
    ''' field, so the property setter's visibility switch does not run; visibility is set here
    ''' instead. If no record is found, the period type and visibility stay as they were, but
    ''' DateChanged is still raised.
    ''' </summary>
    Private Sub ChangeProvisionType()
        ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
        Dim selectedProvisionType As tblProvisionType
        Using provisiontypes = New ProvisionType(Common.ConnectionKey)
            selectedProvisionType = provisiontypes.GetProvisionType(cbxProvisionType.Value)
        End Using
        If selectedProvisionType IsNot Nothing Then
            m_ProvisionPeriodType = selectedProvisionType.PeriodType
            If m_ProvisionPeriodType = "T" Then
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
                If cbxProvisionPeriod.DataSource.count = 0 Then
                    cbxProvisionPeriod.Visible = False
                    lblProvisionPeriod.Visible = False
                Else
                    cbxProvisionPeriod.Visible = True
                    lblProvisionPeriod.Visible = True
                    SetCurrentPeriod()
                End If
            Else
                cbxProvisionPeriod.Visible = False
                lblProvisionPeriod.Visible = False
            End If
        End If
        RaiseEvent DateChanged(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Selects the first row, in list order, whose ToDate is later than today. If none is, it
    ''' selects the last row. For periods ending 20 Dec and 31 Mar, on 1 Jan it picks the second
    ''' one. A period ending today is skipped because the comparison is strict.
    ''' </summary>
    Private Sub SetCurrentPeriod()
        For Each row In cbxProvisionPeriod.Rows
            If row.Cells("ToDate").Value > Now.Date Then
                cbxProvisionPeriod.Value = row.Cells("ID").Value
                Exit Sub
            End If
        Next
        If cbxProvisionPeriod.Rows.Count Then
            cbxProvisionPeriod.Value = cbxProvisionPeriod.Rows(cbxProvisionPeriod.Rows.Count - 1).Cells("ID").Value
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the week list for the chosen year. PopulateWeekStartCombo already raises
    ''' DateChanged, and it is raised again here with the combo as sender.
    ''' </summary>
    Private Sub cbxYear_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cbxYear.IsItemInList Then
            PopulateWeekStartCombo(cbxYear.Value)
            RaiseEvent DateChanged(sender, e)
        End If
    End Sub

End Class
