Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid

Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject

''' <summary>
''' A billing-type combo sits above a four-tab area: year and period, single to date, from/to range,
''' and year with activity plan. Call a Display overload after the control has first become visible.
''' </summary>
Public Class TortenixBillingType
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised only when BillingPeriodType actually changes value.
    ''' </summary>
    Public Event BillingPeriodTypeChanged(ByVal newBillingPeriodType As String)
    Public Event BillingPeriodChanged(ByVal BillingPeriod As System.Guid)
    Public Event BillingYearChanged(ByVal BillingYear As Integer)

#Region " Designer constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Private Variables"
    Private m_initialised As Boolean = False
    Private m_BillingPeriodType As String = "T"
    Dim m_AdhocDateRangeRequired As Boolean = False
    Dim m_AdhocActivityPlanRequired As Boolean = False
    Private m_dtoBillingPeriodLookupList As List(Of dtoBillingPeriodLookup)
#End Region

#Region "Public Interface"

    Public Property AdhocDateRangeRequired As Boolean
        Set(value As Boolean)
            m_AdhocDateRangeRequired = value
            ' Tab 3 (activity plan) takes precedence over tab 2 (date range), which takes
            ' precedence over tab 1 (single to date). The tab moves here only when the type is
            ' "U".
            If m_BillingPeriodType = "U" And m_AdhocActivityPlanRequired = False Then
                If value = False Then
                    tcPeriodType.Tabs(1).Selected = True
                Else
                    tcPeriodType.Tabs(2).Selected = True
                End If
            End If
        End Set
        Get
            Return (m_AdhocDateRangeRequired)
        End Get
    End Property

    Public Property AdhocActivityPlanRequired As Boolean
        Set(value As Boolean)
            m_AdhocActivityPlanRequired = value
            ' Tab moves happen only for type "U". For other types the flag is stored and applied
            ' the next time BillingPeriodType changes.
            If m_BillingPeriodType = "U" Then
                If value = False Then
                    If m_AdhocDateRangeRequired = False Then
                        tcPeriodType.Tabs(1).Selected = True
                    Else
                        tcPeriodType.Tabs(2).Selected = True
                    End If
                Else
                    tcPeriodType.Tabs(3).Selected = True
                End If
            End If
        End Set
        Get
            Return (m_AdhocActivityPlanRequired)
        End Get
    End Property
    
    Public Property BillingPeriodType As String
        Set(value As String)
            ' Work is done and the event raised only when the value changes. Because the field
            ' starts as "T", assigning "T" before any other value selects no tab and raises
            ' nothing.
            If m_BillingPeriodType <> value Then
                m_BillingPeriodType = value
                Select Case m_BillingPeriodType
                    Case "T"    'Termly reporting, so set to period selection tab, and display the year and period comboboxes.
                        cbxPeriodYear.Visible = True
                        lblPeriodYear.Visible = True
                        cbxBillingPeriod.Visible = True
                        lblBillingPeriod.Visible = True
                        tcPeriodType.Tabs(0).Selected = True

                    Case "A"    'Annual reporting, so set to period selection tab, and display only year combobox.
                        cbxPeriodYear.Visible = True
                        lblPeriodYear.Visible = True
                        cbxBillingPeriod.Visible = False
                        lblBillingPeriod.Visible = False
                        tcPeriodType.Tabs(0).Selected = True

                    Case "U", "M", "S"  'Adhoc reporting, or Monthly or Specific from/to date periods selection fo adhoc billing, so set to
                        'ad hoc selection tab, and hide both year and period comboboxes.
                        cbxPeriodYear.Visible = False
                        lblPeriodYear.Visible = False
                        cbxBillingPeriod.Visible = False
                        lblBillingPeriod.Visible = False
                        If AdhocActivityPlanRequired Then
                            tcPeriodType.Tabs(3).Selected = True
                        Else
                            If AdhocDateRangeRequired Then
                                tcPeriodType.Tabs(2).Selected = True
                            Else
                                tcPeriodType.Tabs(1).Selected = True
                            End If
                        End If
                End Select

                RaiseEvent BillingPeriodTypeChanged(m_BillingPeriodType)
            End If
        End Set
        Get
            Return (m_BillingPeriodType)
        End Get
    End Property

    Public Property ActivityPlan As Guid
        Set(value As Guid)
            cbxActivityPlan.Value = value
        End Set
        Get
            ' An unchecked plan box means no plan, whatever the combo holds.
            If chkActivityPlan.Checked = True Then
                Return (cbxActivityPlan.Value)
            Else
                Return (Guid.Empty)
            End If
        End Get
    End Property

    Public Property BillingType As Guid
        Set(value As Guid)
            cbxBillingType.Value = value
        End Set
        Get
            ' With no selection the combo value is Nothing, which converts to Guid.Empty.
            Return (CType(cbxBillingType.Value, Guid))
        End Get
    End Property

    Public Property PeriodYear As Short
        Set(value As Short)
            cbxPeriodYear.Value = value
        End Set
        Get
            Return (cbxPeriodYear.Value)
        End Get
    End Property

    Public Property AdhocYear As Short
        Set(value As Short)
            cbxAdhocYear.Value = value
        End Set
        Get
            Return (cbxAdhocYear.Value)
        End Get
    End Property

    Public Property BillingPeriod As Guid
        Set(value As Guid)
            cbxBillingPeriod.Value = value
        End Set
        Get
            ' "T" with the period box checked returns the combo value. "A" looks up by type and
            ' PeriodYear, and "U" by type and AdhocYear. Any other type, an unchecked box or no
            ' matching row gives Guid.Empty. FirstOrDefault takes the first match if several
            ' exist.
            If BillingPeriodType = "T" AndAlso chkBillingPeriod.Checked = True Then
                'Periodic reporting, so return currently selected period.
                Return (cbxBillingPeriod.Value)

            ElseIf BillingPeriodType = "A" Then

                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = PeriodYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.ID)
                Else
                    'No period found, so default to the current date??
                End If

            ElseIf BillingPeriodType = "U" Then
                'Adhoc reporting, so look for the period based on the billing type and adhoc dates combos.
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = AdhocYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.ID)
                Else
                    'No period found, so default to the current date??
                End If
            End If

            Return (System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property BillingTypeDsc As String
        Get
            For Each oRow As UltraGridRow In cbxBillingType.Rows
                ' Returns "" when no row matches the selected value.
                If oRow.Cells("ID").Value = cbxBillingType.Value Then
                    Return (CType(oRow.Cells("BillingTypeDsc").Value, String))
                End If
            Next
            Return ("")
        End Get
    End Property

    Public ReadOnly Property BillingPeriodDsc As String
        Get
            If BillingPeriodType = "T" AndAlso chkBillingPeriod.Checked = True Then
                'Periodic reporting, so return currently selected period.
                For Each oRow As UltraGridRow In cbxBillingPeriod.Rows
                    If oRow.Cells("ID").Value = cbxBillingPeriod.Value Then
                        Return (CType(oRow.Cells("BillingPeriodDsc").Value, String))
                    End If
                Next

            ElseIf BillingPeriodType = "A" Then

                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = PeriodYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.BillingPeriodDsc)
                Else
                    'NOP period found, so default to the current date??
                End If

            ElseIf BillingPeriodType = "U" Then
                'Adhoc reporting, so look for the period based on the billing type and adhoc dates combos.
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = AdhocYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.BillingPeriodDsc)
                Else
                    'NOP period found, so default to the current date??
                End If
            End If
            Return ("")
        End Get
    End Property

    ''' <summary>
    ''' The final branch also covers "M", "S" and an unchecked "T", all matched against PeriodYear.
    ''' Date.MinValue comes back when nothing matches.
    ''' </summary>
    Public ReadOnly Property BillingPeriodFromDate As Date
        Get
            If BillingPeriodType = "T" AndAlso chkBillingPeriod.Checked = True Then
                'Periodic reporting, so return currently selected period.
                For Each oRow As UltraGridRow In cbxBillingPeriod.Rows
                    If oRow.Cells("ID").Value = cbxBillingPeriod.Value Then
                        Return (CType(oRow.Cells("FromDate").Value, Date))
                    End If
                Next
            ElseIf BillingPeriodType = "U" Then
                'Adhoc reporting, so look for the period based on the billing type and adhoc dates combos.
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = AdhocYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.FromDate)
                Else
                    'NOP period found, so default to the current date??
                End If

            Else
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = PeriodYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.FromDate)
                Else
                    'NOP period found, so default to the current date??
                End If
            End If
            Return (Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property BillingPeriodToDate As Date
        Get
            If BillingPeriodType = "T" AndAlso chkBillingPeriod.Checked = True Then
                'Periodic reporting, so return currently selected period.
                For Each oRow As UltraGridRow In cbxBillingPeriod.Rows
                    If oRow.Cells("ID").Value = cbxBillingPeriod.Value Then
                        Return (CType(oRow.Cells("ToDate").Value, Date))
                    End If
                Next
            ElseIf BillingPeriodType = "U" Then
                'Adhoc reporting, so look for the period based on the billing type and adhoc dates combos.
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = AdhocYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.ToDate)
                Else
                    'NOP period found, so default to the current date??
                End If
            Else
                Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                                 Where O.BillingType = BillingType AndAlso O.PeriodYear = PeriodYear).FirstOrDefault

                If Not dtoRecord Is Nothing Then
                    'Annual reporting, so look for the period based on the billing type and period year combos.
                    Return (dtoRecord.ToDate)
                Else
                    'NOP period found, so default to the current date??
                End If
            End If
            Return (Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Only a checked termly period yields a number; every other case returns 0.
    ''' </summary>
    Public ReadOnly Property BillingPeriodNo As Byte
        Get
            If BillingPeriodType = "T" AndAlso chkBillingPeriod.Checked = True Then
                'Periodic reporting, so return currently selected period.
                For Each oRow As UltraGridRow In cbxBillingPeriod.Rows
                    If oRow.Cells("ID").Value = cbxBillingPeriod.Value Then
                        Return (CType(oRow.Cells("PeriodNo").Value, Byte))
                    End If
                Next
            Else

                'No period found, so default to the current date??
            End If
            Return (0)
        End Get
    End Property

    Public ReadOnly Property AdhocFromDate As Date
        Get
            Return (CType(dtpAdhocFromDateRange.Value(), Date))
        End Get
    End Property

    ''' <summary>
    ''' The single to-date editor is used unless a date range is required. AdhocFromDate always
    ''' reads the range editor.
    ''' </summary>
    Public ReadOnly Property AdhocToDate As Date
        Get
            If AdhocDateRangeRequired = True Then
                Return (CType(dtpAdhocToDateRange.Value(), Date))
            Else
                Return (CType(dtpAdhocToDate.Value(), Date))
            End If
        End Get
    End Property

#Region "Constructors"
    Public Overloads Sub Display()
        If Not IsDesignerHosted() Then
            Call Display(Guid.Empty, 0, Guid.Empty)
        End If
    End Sub

    ''' <summary>
    ''' BillingPeriodChecked defaults to False, so the period combo starts hidden when the toggle is
    ''' shown.
    ''' </summary>
    Public Overloads Sub Display(ToggleBillingPeriod As Boolean)
        If Not IsDesignerHosted() Then
            Call Display(ToggleBillingPeriod, False)
        End If
    End Sub

    Public Overloads Sub Display(ToggleBillingPeriod As Boolean, BillingPeriodChecked As Boolean)
        If Not IsDesignerHosted() Then
            'Set up the Year lookup in order to retrieve the current year in the call to the next Display() method
            ComboLookup.LookupYears(Me.cbxPeriodYear)
            Call Display(Guid.Empty, 0, Guid.Empty)

            ' The delegated Display has just hidden chkBillingPeriod, so its visibility and check
            ' state must be set after that call, not before.
            If ToggleBillingPeriod Then
                chkBillingPeriod.Visible = True
                If BillingPeriodChecked Then
                    chkBillingPeriod.Checked = True
                    cbxBillingPeriod.Visible = True
                Else
                    chkBillingPeriod.Checked = False
                    cbxBillingPeriod.Visible = False
                End If
            Else
                chkBillingPeriod.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ID must exist in the lookup list, since the result is dereferenced without a Nothing
    ''' check.
    ''' </summary>
    Public Overloads Sub Display(BillingPeriod As Guid)
        Dim dtoRecord = (From O In dtoBillingPeriodLookupList
                         Where O.ID = BillingPeriod).FirstOrDefault

        Display(dtoRecord.BillingType, dtoRecord.PeriodYear, BillingPeriod)

    End Sub

    Public Overloads Sub Display(BillingTypeID As Guid, PeriodYear As Short, BillingPeriod As Guid)
        'Need to explicitly specify which version of the Display method to call, otherwise the parameterless Display() method gets called.
        If Not IsDesignerHosted() Then
            Me.chkBillingType.Visible = False
            Me.chkPeriodYear.Visible = False
            Me.chkBillingPeriod.Visible = False
            ' The billing-type list must already be bound. That happens on the first
            ' VisibleChanged. With a single type the combo and label are hidden, but that type is
            ' still selected below.
            If Me.cbxBillingType.DataSource.count = 1 Then
                Me.cbxBillingType.Visible = False
                Me.lblBillingType.Visible = False
            End If

            If BillingTypeID <> Guid.Empty Then
                For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.cbxBillingType.Rows
                    If CType(oRow.Cells("ID").Value, Guid) = BillingTypeID Then
                        Me.cbxBillingType.Value = BillingTypeID
                        Exit For
                    End If
                Next

            Else
                ' With no billing types, Display stops here. The handlers are not attached and the
                ' ad hoc dates keep their previous values.
                If Me.cbxBillingType.Rows.Count <> 0 Then
                    Me.cbxBillingType.SelectedRow = Me.cbxBillingType.Rows(0)
                Else
                    CoreFunctions.ShowErrorMessage("Please define one or more Billing Types before using this function", "Display")
                    Exit Sub
                End If

            End If

            'Set the display mode accoring to the billing period type (setting this forces the year and period combos to display)
            Using oBillingTypeBN As New BillingType(Common.ConnectionKey)
                ' Assigning the property switches tabs and combo visibility and raises
                ' BillingPeriodTypeChanged when the type differs.
                Me.BillingPeriodType = oBillingTypeBN.GetBillingType(cbxBillingType.Value).PeriodType
            End Using

            'Again, having set the period type to determine its display, set up the year combo accordingly.
            If Me.BillingPeriodType = "T" Then
                'Periodic reporting
                ComboLookup.LookupBillingPeriodYear(Me.cbxPeriodYear, CType(Me.cbxBillingType.Value, Guid))

            Else
                'Anna reporting or Adhoc reporting
                ComboLookup.LookupYears(Me.cbxPeriodYear)
            End If


            'Set current year (or first year if current year not present ie, no recent activity).  Period year couldd be stored in
            'parameters or passed in to method calling Display(), depending on calling environment.
            If PeriodYear <> 0 Then
                'Period year parameter passed in from calling method, so loop through all months till specified year is found.
                For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.cbxPeriodYear.Rows
                    If oRow.Cells("PeriodYear").Value = PeriodYear Then
                        cbxPeriodYear.Value = oRow.Cells("PeriodYear").Value
                        Exit For
                    End If
                Next

            Else
                'Period year param not passed in, so try to set to current year, or first year.
                SetCurrentYear()
            End If

            'Now load order years according to the selected year.  Are the years linked to the selected year or are 
            'they independent?  May need different lookups for year and period????
            If Me.BillingPeriodType = "T" Then
                'Periodic reporting, so set up the Period combo according to the selected year.
                ComboLookup.LookupBillingPeriod(CType(Me.cbxBillingPeriod, Infragistics.Win.UltraWinGrid.UltraDropDownBase), CType(Me.cbxBillingType.Value, Guid), CType(Me.cbxPeriodYear.Value, Short))
                If BillingPeriod <> Guid.Empty Then
                    'Billing period passed in from calling method, so loop through all months till specified year is found.
                    For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.cbxBillingPeriod.Rows
                        If CType(oRow.Cells("ID").Value, Guid) = BillingPeriod Then
                            cbxBillingPeriod.Value = oRow.Cells("ID").Value
                            Exit For
                        End If
                    Next
                Else
                    SetCurrentPeriod()
                End If
            End If

            'Now set from and to dates on adhoc billing tabs
            'This is likely the only portion of this method that is specific to the education product as opposed
            'to the care product.  Will need to find a more generic solution here.
            If ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth > Now.Month Then
                ' Worked example with a start month of 9: in month 3 of year Y the range is
                ' 1/9/(Y-1) to 31/8/Y, and in month 10 of year Y it is 1/9/Y to 31/8/(Y+1). The to
                ' date is the day before the next academic year starts, so month length and leap
                ' years come from AddDays(-1).
                dtpAdhocFromDateRange.Value = DateSerial(Now.Year - 1, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
                dtpAdhocToDateRange.Value = DateSerial(Now.Year, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddDays(-1)
            Else
                dtpAdhocFromDateRange.Value = DateSerial(Now.Year, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
                dtpAdhocToDateRange.Value = DateSerial(Now.Year + 1, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddDays(-1)
            End If

            ' The type and year ValueChanged handlers are attached only here, after every value
            ' above is set, so Display's own assignments don't reload the combos a second time.
            Call AddHandlers()
        End If
    End Sub

#End Region

    Private Sub RemoveHandlers()

        RemoveHandler Me.cbxBillingType.ValueChanged, AddressOf Me.cbxBillingType_ValueChanged
        RemoveHandler Me.cbxPeriodYear.ValueChanged, AddressOf Me.cbxPeriodYear_ValueChanged

    End Sub

    Private Sub AddHandlers()

        AddHandler Me.cbxBillingType.ValueChanged, AddressOf Me.cbxBillingType_ValueChanged
        AddHandler Me.cbxPeriodYear.ValueChanged, AddressOf Me.cbxPeriodYear_ValueChanged

    End Sub

    Private Sub SetCurrentYear()
        'This method is dodgy, given that the Period type is set using the year combo.  Therefore period type must be set to retrieve year.
        'Needs to be refactored to take account of the period type and years are taken according to either calendar or academic.
        If Not IsDesignerHosted() Then
            Dim Today As Date = Now.Date
            Dim dr As UltraGridRow
            ' The academic year is labelled by the calendar year it starts in. With a start month
            ' of 9, month 3 of year Y selects Y-1 and month 9 selects Y. If no row matches, the
            ' combo keeps whatever value it had.
            If Today.Month >= ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
                For Each dr In cbxPeriodYear.Rows
                    ' Termly lists come from LookupBillingPeriodYear, which has a "PeriodYear"
                    ' column. Other types use LookupYears, which has a "Year" column, so the
                    ' column read must follow the period type set before this call.
                    If BillingPeriodType = "T" Then
                        If dr.Cells("PeriodYear").Value = Today.Year Then
                            cbxPeriodYear.Value = Today.Year
                            Exit For
                        End If
                    Else
                        If dr.Cells("Year").Value = Today.Year Then
                            cbxPeriodYear.Value = Today.Year
                            Exit For
                        End If
                    End If
                Next
            Else
                For Each dr In cbxPeriodYear.Rows
                    If BillingPeriodType = "T" Then
                        If dr.Cells("PeriodYear").Value = Today.Year - 1 Then
                            cbxPeriodYear.Value = Today.Year - 1
                            Exit For
                        End If
                    Else
                        If dr.Cells("Year").Value = Today.Year - 1 Then
                            cbxPeriodYear.Value = Today.Year - 1
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub SetCurrentPeriod()
        'Set bill period to current time period by searching for the first period occurring in the future.
        If Not IsDesignerHosted() Then
            For Each dr As UltraGridRow In cbxBillingPeriod.Rows
                ' The first row, in combo order, whose ToDate is after today is chosen, so a
                ' period ending today is passed over. If none is in the future the last row is
                ' used, and an empty list leaves the value unchanged.
                If dr.Cells("ToDate").Value > Now.Date Then
                    cbxBillingPeriod.Value = dr.Cells("ID").Value
                    Exit Sub
                End If
            Next
            If Me.cbxBillingPeriod.Rows.Count <> 0 Then
                cbxBillingPeriod.Value = Me.cbxBillingPeriod.Rows(Me.cbxBillingPeriod.Rows.Count - 1).Cells("ID").Value
            End If
        End If
    End Sub

    Private Sub cbxBillingType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsDesignerHosted() Then
            'Only process the valuechanged event if it IS in the list (ie, not when adding a new entry, or the combo is empty).
            If cbxBillingType.IsItemInList Then
                'Reset the BillingPeriodType variable, then set up the correct content in the Period combo.
                Me.BillingPeriodType = CType(cbxBillingType.SelectedRow.Cells("PeriodType").Value, String)

                If Me.BillingPeriodType = "T" Then
                    'Periodic reporting
                    ComboLookup.LookupBillingPeriodYear(Me.cbxPeriodYear, CType(Me.cbxBillingType.Value, System.Guid))
                    SetCurrentYear()
                ElseIf BillingPeriodType = "U" AndAlso m_AdhocActivityPlanRequired Then
                    ComboLookup.LookupActivityPlan(cbxActivityPlan, CType(cbxBillingType.Value, System.Guid))
                Else
                    'Anna reporting or Adhoc reporting
                    ComboLookup.LookupYears(Me.cbxPeriodYear)
                    SetCurrentYear()
                End If

                If Me.BillingPeriodType = "T" Then
                    'Periodic reporting
                    ComboLookup.LookupBillingPeriod(Me.cbxBillingPeriod, CType(Me.cbxBillingType.Value, Guid), Convert.ToInt16(cbxPeriodYear.Text))
                    SetCurrentPeriod()
                End If
            End If
        End If
    End Sub

    Private Sub cbxPeriodYear_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.IsDesignerHosted Then
            If Me.cbxPeriodYear.IsItemInList Then
                If Me.BillingPeriodType = "T" Then
                    ComboLookup.LookupBillingPeriod(Me.cbxBillingPeriod, CType(Me.cbxBillingType.Value, Guid), Convert.ToInt16(cbxPeriodYear.Text))
                    SetCurrentPeriod()

                ElseIf Me.BillingPeriodType = "A" Then
                    'Locating the annual period can be done like this, rather than loading the combo and using a loop to find the desired row.
                    Using oBillingTypeBN As New BillingType(Common.ConnectionKey)
                        ' Setting BillingPeriod writes cbxBillingPeriod.Value, which raises
                        ' BillingPeriodChanged through the combo handler.
                        Me.BillingPeriod = oBillingTypeBN.GetBillingPeriodAnnualByPeriodYear(CType(Me.cbxBillingType.Value, System.Guid), Convert.ToInt16(cbxPeriodYear.Text))
                    End Using

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the combo is toggled; the period label stays visible.
    ''' </summary>
    Private Sub chkBillingPeriod_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBillingPeriod.CheckedChanged
        If Not Me.IsDesignerHosted Then
            If Me.chkBillingPeriod.Checked Then
                Me.cbxBillingPeriod.Visible = True
            Else
                Me.cbxBillingPeriod.Visible = False
            End If
        End If
    End Sub

    Private Sub TortenixBillingType_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            ComboLookup.LookupYears(cbxAdhocYear)
        End If
    End Sub

    Private Sub TortenixDateRange_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Billing types are loaded once, on the first visibility change outside the designer.
        If m_initialised = False Then
            If Not Me.IsDesignerHosted Then
                'Set up the first combo in order to set current year in next Display() method, and setting period type which in turn calls
                ComboLookup.LookupBillingType(Me.cbxBillingType)

                m_initialised = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks up the parent chain because a control nested inside a designed form has no Site of its
    ''' own. It returns False at the first control without a Site and True only when a sited
    ''' ancestor reports DesignMode.
    ''' </summary>
    Public Function IsDesignerHosted() As Boolean
        Dim _Control As System.Windows.Forms.Control = Me
        Do While _Control IsNot Nothing
            If _Control.Site Is Nothing Then
                Return (False)
            ElseIf _Control.Site.DesignMode Then
                Return (True)
            End If
            _Control = _Control.Parent
        Loop
        Return (False)
    End Function

    ''' <summary>
    ''' This handler is wired with Handles, not through AddHandlers. It fires on every value change,
    ''' including those made by Display, SetCurrentPeriod and the annual BillingPeriod setter, even
    ''' while the combo is hidden.
    ''' </summary>
    Private Sub cbxBillingPeriod_ValueChanged(sender As Object, e As EventArgs) Handles cbxBillingPeriod.ValueChanged
        RaiseEvent BillingPeriodChanged(cbxBillingPeriod.Value)
    End Sub

    Private Sub chkActivityPlan_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivityPlan.CheckedChanged
        If Not Me.IsDesignerHosted Then
            If Me.chkActivityPlan.Checked Then
                Me.cbxActivityPlan.Visible = True
            Else
                Me.cbxActivityPlan.Visible = False
            End If
        End If
    End Sub

#End Region

#Region "Local Functions"

    ''' <summary>
    ''' The list is loaded on first use and kept for the life of the control, so period rows added
    ''' later are not seen by the getters that read it.
    ''' </summary>
    Private ReadOnly Property dtoBillingPeriodLookupList() As List(Of dtoBillingPeriodLookup)
        Get
            If m_dtoBillingPeriodLookupList Is Nothing Then
                Dim oBillingTypeBN As New BillingType(CoreV4.Common.ConnectionKey)
                m_dtoBillingPeriodLookupList = oBillingTypeBN.BillingPeriodLookup(Guid.Empty, 0)
            End If
            Return m_dtoBillingPeriodLookupList
        End Get
    End Property

#End Region

End Class
