Imports System.ComponentModel
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class TortenixProvisionType
    Private m_initialised As Boolean = False
    Private m_ProvisionPeriodType As String = "T"
    Private m_AdhocDateRangeRequired As Boolean = False

#Region " Public Shared Interfaces "

#Region " Events "
    Public Event ProvisionPeriodTypeChanged(ByVal newProvisionPeriodType As String)
    Public Event ProvisionPeriodChanged(ByVal ProvisionPeriod As Guid)
    Public Event ProvisionYearChanged(ByVal ProvisionYear As Integer)
#End Region

    Public Property AdhocDateRangeRequired() As Boolean
        Get
            Return m_AdhocDateRangeRequired
        End Get
        Set(ByVal value As Boolean)
            m_AdhocDateRangeRequired = value
            ' The tab is switched only while in adhoc mode. Otherwise the flag takes effect when
            ' ProvisionPeriodType next becomes "U".
            If m_ProvisionPeriodType = "U" Then
                If value = False Then
                    ' Tab 1 holds the single To Date editor, tab 2 the From/To range editors and
                    ' tab 0 the year and period combos.
                    tcPeriodType.Tabs(1).Selected = True
                Else
                    tcPeriodType.Tabs(2).Selected = True
                End If
            End If
        End Set
    End Property

    Public Property ProvisionPeriodType() As String
        Get
            Return m_ProvisionPeriodType
        End Get
        Set(ByVal value As String)
            ' Acts only on a real change, so the event fires once per change. Because the field
            ' starts at "T", first assigning "T" leaves the designer layout and raises nothing.
            If m_ProvisionPeriodType <> value Then
                m_ProvisionPeriodType = value

                ' Display the required provision date input fields
                Select Case m_ProvisionPeriodType
                    Case "T"    'Terms
                        cbxPeriodYear.Visible = True
                        lblPeriodYear.Visible = True
                        cbxProvisionPeriod.Visible = True
                        lblProvisionPeriod.Visible = True
                        tcPeriodType.Tabs(0).Selected = True
                    Case "A"    'Academic
                        cbxPeriodYear.Visible = True
                        lblPeriodYear.Visible = True
                        cbxProvisionPeriod.Visible = False
                        lblProvisionPeriod.Visible = False
                        tcPeriodType.Tabs(0).Selected = True
                    Case "U"    'Adhoc
                        cbxPeriodYear.Visible = False
                        lblPeriodYear.Visible = False
                        cbxProvisionPeriod.Visible = False
                        lblProvisionPeriod.Visible = False
                        If AdhocDateRangeRequired = False Then
                            tcPeriodType.Tabs(1).Selected = True
                        Else
                            tcPeriodType.Tabs(2).Selected = True
                        End If
                End Select

                ' Raise event to notify of change
                RaiseEvent ProvisionPeriodTypeChanged(m_ProvisionPeriodType)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets Provision Type
    ''' </summary>
    ''' <value>Provision Type</value>
    Public Property ProvisionType() As Guid
        Get
            Return cbxProvisionType.Value
        End Get
        Set(ByVal value As Guid)
            cbxProvisionType.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Sets Period Year
    ''' </summary>
    ''' <value>Period Year</value>
    Public Property PeriodYear() As Int16
        Get
            Return cbxPeriodYear.Value
        End Get
        Set(ByVal value As Int16)
            cbxPeriodYear.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Sets Provision Period
    ''' </summary>
    ''' <value>Provision Period</value>
    Public Property ProvisionPeriod() As Guid
        Get
            ' Gives Guid.Empty unless the type is term based and the period checkbox is ticked, so
            ' an unticked period means all periods. The designer ticks that box, so it is ticked
            ' unless Display(True, False) clears it.
            If ProvisionPeriodType = "T" AndAlso chkProvisionPeriod.Checked Then
                Return cbxProvisionPeriod.Value
            Else
                Return Guid.Empty
            End If
        End Get
        Set(ByVal value As Guid)
            cbxProvisionPeriod.Value = value
        End Set
    End Property

    Public ReadOnly Property ProvisionTypeDsc() As String
        Get
            For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionType.Rows
                ' Matches the row by ID. Returns an empty string when nothing is selected or no
                ' row matches.
                If ugr.Cells("ID").Value = cbxProvisionType.Value Then
                    Return ugr.Cells("ProvisionTypeDsc").Value
                End If
            Next
            Return ""
        End Get
    End Property

    Public ReadOnly Property ProvisionPeriodDsc() As String
        Get
            If ProvisionPeriodType = "T" AndAlso chkProvisionPeriod.Checked Then
                For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
                    If ugr.Cells("ID").Value = cbxProvisionPeriod.Value Then
                        Return ugr.Cells("ProvisionPeriodDsc").Value
                    End If
                Next
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Returns From Date
    ''' </summary>
    ''' <value>From Date</value>
    Public ReadOnly Property ProvisionPeriodFromDate() As Date
        Get
            ' Term types take the from date from the selected period row. Other types use the
            ' first of the academic start month in PeriodYear, e.g. start month 9 and year Y give
            ' 1 September of Y.
            If ProvisionPeriodType = "T" AndAlso chkProvisionPeriod.Checked Then
                For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
                    If ugr.Cells("ID").Value = cbxProvisionPeriod.Value Then
                        Return ugr.Cells("FromDate").Value
                    End If
                Next
            Else
                ' Default to start of Academic Year 
                Return New Date(PeriodYear, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
            End If
            ' Reached only for a term type whose combo value matches no row. It returns the
            ' default Date value.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unlike the from date, this gives the default Date value for academic and adhoc types. Adhoc
    ''' callers read AdhocToDate instead.
    ''' </summary>
    Public ReadOnly Property ProvisionPeriodToDate() As Date
        Get
            ' Returns the to Date of the Selected Provision Period
            If ProvisionPeriodType = "T" AndAlso chkProvisionPeriod.Checked Then
                For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
                    If ugr.Cells("ID").Value = cbxProvisionPeriod.Value Then
                        Return ugr.Cells("ToDate").Value
                    End If
                Next
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for non-term types, an unticked period or no matching row.
    ''' </summary>
    Public ReadOnly Property ProvisionPeriodNo() As Byte
        Get
            If ProvisionPeriodType = "T" AndAlso chkProvisionPeriod.Checked Then
                For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
                    If ugr.Cells("ID").Value = cbxProvisionPeriod.Value Then
                        Return ugr.Cells("PeriodNo").Value
                    End If
                Next
            End If
            Return 0
        End Get
    End Property

#End Region

    'normally not required, unless date type parameters are needed and the generic procedures above are not applicable.  Avoid if possible as
    'the page will need to know of the DTP implementation timing being used

    Public ReadOnly Property AdhocFromDate() As Date
        Get
            ' Always read from the range editor, since the single-date tab has no from date.
            ' Display sets it to the start of the current academic year.
            Return dtpAdhocFromDateRange.Value
        End Get
    End Property

    Public ReadOnly Property AdhocToDate() As Date
        Get
            ' Reads whichever to-date editor is on the tab chosen by AdhocDateRangeRequired.
            If AdhocDateRangeRequired Then
                Return dtpAdhocToDateRange.Value
            Else
                Return dtpAdhocToDate.Value
            End If
        End Get
    End Property

    Public Sub Display()
        ' ************************************************************************************************************************************************************
        ' Name			:	Display() 
        '
        ' Inputs		:	none
        '
        ' Returns		:	none
        '
        ' Purpose    	:	display control 
        '
        ' ************************************************************************************************************************************************************
        If IsDesignerHosted() Then
            Exit Sub
        End If

        ' Display ProvisionTypeGroup
        Call Display(Guid.Empty, 0, Guid.Empty)
    End Sub
    Public Sub Display(ByVal ToggleProvisionPeriod As Boolean)
        ' ************************************************************************************************************************************************************
        ' Name			:	Display(ByVal ToggleProvisionPeriod As boolean) 
        '
        ' Inputs		:	ToggleProvisionPeriod - Switch to display the provision period toggle option
        '
        ' Returns		:	none
        '
        ' Purpose    	:	display control 
        '
        ' ************************************************************************************************************************************************************
        If IsDesignerHosted() Then
            Exit Sub
        End If

        ' Display ProvisionTypeGroup
        Call Display(ToggleProvisionPeriod, False)
    End Sub
    Public Sub Display(ByVal ToggleProvisionPeriod As Boolean, ByVal ProvisionPeriodChecked As Boolean)
        ' ************************************************************************************************************************************************************
        ' Name			:	Display(ByVal ToggleProvisionPeriod As boolean, ByVal ProvisionPeriodChecked As Boolean) 
        '
        ' Inputs		:	ToggleProvisionPeriod - Switch to display the provision period toggle option
        '                   ProvisionPeriodChecked - Default state for ToggleProvisionPeriod control (checked/unchecked)
        '
        ' Returns		:	none
        '
        ' Purpose    	:	display control 
        '
        ' ************************************************************************************************************************************************************
        If IsDesignerHosted() Then
            Exit Sub
        End If

        'Lookup Year options
        ComboLookup.LookupYears(cbxPeriodYear)

        ' Display ProvisionTypeGroup
        Call Display(Guid.Empty, 0, Guid.Empty)

        ' Display ProvisionPeriod Checkbox
        If ToggleProvisionPeriod Then
            ' This must follow the inner Display call, which always hides this checkbox.
            chkProvisionPeriod.Visible = (ProvisionPeriodType = "T")

            ' For term types the period combo's visibility follows the check state. While
            ' unchecked, the period properties return empty values.
            If ProvisionPeriodChecked Then
                chkProvisionPeriod.Checked = True
                cbxProvisionPeriod.Visible = (ProvisionPeriodType = "T")
            Else
                chkProvisionPeriod.Checked = False
                cbxProvisionPeriod.Visible = False
            End If

        Else
            chkProvisionPeriod.Visible = False
        End If
    End Sub
    Public Sub Display(ByVal ProvisionTypeID As Guid, ByVal PeriodYear As Int16, ByVal ProvisionPeriod As Guid)
        ' ************************************************************************************************************************************************************
        ' Name			:	Display(ByVal ProvisionTypeID As Guid, ByVal PeriodYear As Int16, ByVal ProvisionPeriod As Guid) 
        '
        ' Inputs		:	ProvisionTypeID, PeriodYear, ProvisionPeriod - default values to select
        '
        ' Returns		:	none
        '
        ' Purpose    	:	Displays the Control and Selects default values provided.  Empty Guids and Zero Values will default control to current value
        '
        ' ************************************************************************************************************************************************************

        If IsDesignerHosted() Then
            Exit Sub
        End If


        ' Suppress check boxes
        chkProvisionType.Visible = False
        chkPeriodYear.Visible = False
        ' Every Display call hides the period checkbox. Only the two-argument overload shows it
        ' again afterwards.
        chkProvisionPeriod.Visible = False

        ' If only single Provision Type found suppress controls
        If cbxProvisionType.DataSource.count = 1 Then
            cbxProvisionType.Visible = False
            lblProvisionType.Visible = False
        End If

        ' Set Provision Type
        If ProvisionTypeID <> Guid.Empty Then
            For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionType.Rows
                If CType(ugr.Cells("ID").Value, Guid) = ProvisionTypeID Then
                    cbxProvisionType.Value = ugr.Cells("ID").Value
                    Exit For
                End If
            Next
        Else
            'Set the combo drop down value to the first record and raise event if necessary
            If cbxProvisionType.Rows.Count <> 0 Then
                cbxProvisionType.SelectedRow = cbxProvisionType.Rows(0)
            Else

                ' With no provision types Display stops here, before the period type, adhoc dates
                ' and cascading handlers are set.
                CoreFunctions.ShowErrorMessage("Please define one or more Provision Types before using this function", "Display")
                Exit Sub
            End If
        End If

        'Set the Provision Type determines the Provision Period Type 
        Using ProvisionType As New ProvisionType(Common.ConnectionKey)
            ' Setting the property here updates visibility and raises ProvisionPeriodTypeChanged
            ' when the type differs.
            ProvisionPeriodType = ProvisionType.GetProvisionType(cbxProvisionType.Value).PeriodType
        End Using


        ' Lookup Period Year
        If ProvisionPeriodType = "T" Then
            ' Term types load years specific to the provision type, with a "PeriodYear" column.
            ' Other types load a general list with a "Year" column.
            ComboLookup.LookupPeriodYear(cbxPeriodYear, cbxProvisionType.Value)
        Else
            'Adhoc Period Types do not match the provision type key which is the income account of the provision
            ComboLookup.LookupYears(cbxPeriodYear)
        End If

        ' Set Period Year or Default (current academic year)
        If PeriodYear <> 0 Then
            Dim YearColumn As String = "PeriodYear"
            If ProvisionPeriodType <> "T" Then YearColumn = "Year"
            For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxPeriodYear.Rows
                If ugr.Cells(YearColumn).Value = PeriodYear Then
                    cbxPeriodYear.Value = ugr.Cells(YearColumn).Value
                    Exit For
                End If
            Next
        Else
            ' Set Provision Type to current (if applicable)
            SetCurrentYear()
        End If

        If ProvisionPeriodType = "T" Then

            ' Lookup Provision Period
            ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)

            ' Set ProvisionPeriod or default (current period)
            If ProvisionPeriod <> Guid.Empty Then
                For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
                    If CType(dr.Cells("ID").Value, Guid) = ProvisionPeriod Then
                        cbxProvisionPeriod.Value = dr.Cells("ID").Value
                        Exit For
                    End If
                Next
            Else
                SetCurrentPeriod()
            End If

        End If

        Dim AccountConfiguration As Byte = ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth
        ' A start month later than the current month means the academic year began last calendar
        ' year. E.g. start month 9 and current month 3 of year Y give 1 September of Y-1 to 31
        ' August of Y. Current month 9 or later gives 1 September of Y to 31 August of Y+1.
        If AccountConfiguration > Now.Month Then
            dtpAdhocFromDateRange.Value = DateSerial(Now.Year - 1, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
            dtpAdhocToDateRange.Value = DateSerial(Now.Year, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddDays(-1)
        Else
            dtpAdhocFromDateRange.Value = DateSerial(Now.Year, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1)
            dtpAdhocToDateRange.Value = DateSerial(Now.Year + 1, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, 1).AddDays(-1)
        End If

        ' Attach handlers to DDL
        AddHandlers()

    End Sub

    ''' <summary>
    ''' Removes Event handlers from combos 
    ''' </summary>
    Private Sub RemoveHandlers()

        RemoveHandler cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
        RemoveHandler cbxPeriodYear.ValueChanged, AddressOf cbxPeriodYear_ValueChanged

    End Sub

    ''' <summary>
    ''' Attaches Event Handlers to Link cascading Combos 
    ''' </summary>
    Private Sub AddHandlers()

        ' These handlers have no Handles clause and are attached only at the end of Display.
        ' Without that, the selections Display makes would reload the year and period lists and
        ' reset them to the current ones.
        AddHandler cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
        AddHandler cbxPeriodYear.ValueChanged, AddressOf cbxPeriodYear_ValueChanged

    End Sub

    ''' <summary>
    ''' Sets PeriodYear to Current Year 
    ''' </summary>
    ''' <remarks>If current month is prior to Month specified in ParameterEducation, the previous Year is selected</remarks>
    Private Sub SetCurrentYear()

        If IsDesignerHosted() Then
            Exit Sub
        End If

        ' Only the date part is used so comparisons are not affected by time of day.
        Dim CurrentDate As Date = Now.Date

        ' Set Current Year based on Start Period
        If CurrentDate.Month >= ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
            ' Current Year
            For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxPeriodYear.Rows
                ' The column to match depends on which year lookup filled the combo. If no row
                ' matches, the combo keeps its current value.
                If ProvisionPeriodType = "T" Then
                    If ugr.Cells("PeriodYear").Value = CurrentDate.Year Then
                        cbxPeriodYear.Value = CurrentDate.Year
                        Exit For
                    End If
                Else
                    If ugr.Cells("Year").Value = CurrentDate.Year Then
                        cbxPeriodYear.Value = CurrentDate.Year
                        Exit For
                    End If
                End If
            Next
        Else
            ' Last Year
            For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxPeriodYear.Rows
                If ProvisionPeriodType = "T" Then
                    If ugr.Cells("PeriodYear").Value = CurrentDate.Year - 1 Then
                        cbxPeriodYear.Value = CurrentDate.Year - 1
                        Exit For
                    End If
                Else
                    If ugr.Cells("Year").Value = CurrentDate.Year - 1 Then
                        cbxPeriodYear.Value = CurrentDate.Year - 1
                        Exit For
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub SetCurrentPeriod()

        ' ************************************************************************************************************************************************************
        ' Name			:	SetCurrentPeriod()
        '
        ' Inputs		:	none
        '
        ' Returns		:	none
        '
        ' Purpose    	:	set to current provision period 
        '
        ' ************************************************************************************************************************************************************

        If IsDesignerHosted() Then
            Exit Sub
        End If

        ' Set combo to the first period that has not yet ended
        For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvisionPeriod.Rows
            ' The first row in combo order whose end date is after today is chosen. A period
            ' ending today counts as ended.
            If ugr.Cells("ToDate").Value > Now.Date Then
                cbxProvisionPeriod.Value = ugr.Cells("ID").Value
                Exit Sub
            End If
        Next

        ' If every period has ended the last row is used. With no rows the value is left as is.
        If cbxProvisionPeriod.Rows.Count <> 0 Then
            cbxProvisionPeriod.Value = cbxProvisionPeriod.Rows(cbxProvisionPeriod.Rows.Count - 1).Cells("ID").Value
        End If

    End Sub

#Region " Cascading Dropdowns "
    Private Sub cbxProvisionType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsDesignerHosted() Then
            Exit Sub
        End If

        ' Text typed that is not in the list is ignored, so the dependent lists are not reloaded
        ' for it.
        If Me.cbxProvisionType.IsItemInList = True Then
            ' Set Provision Type
            ProvisionPeriodType = cbxProvisionType.SelectedRow.Cells("PeriodType").Value

            ' Lookup Period Year
            If ProvisionPeriodType = "T" Then
                ComboLookup.LookupPeriodYear(cbxPeriodYear, cbxProvisionType.Value)
            Else
                'Adhoc Period Types do not match the provision type key which is the income account of the provision
                ComboLookup.LookupYears(cbxPeriodYear)
            End If

            'Set current year
            SetCurrentYear()

            If ProvisionPeriodType = "T" Then
                'Set Provision Period
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)

                'Set Current Period
                SetCurrentPeriod()
            End If

        End If

    End Sub

    Private Sub cbxPeriodYear_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsDesignerHosted() Then
            Exit Sub
        End If

        If Me.cbxPeriodYear.IsItemInList = True Then
            If ProvisionPeriodType = "T" Then
                ' Lookup Provision Period
                If cbxProvisionPeriod.DataSource IsNot Nothing Then
                    cbxProvisionPeriod.DataSource.clear()
                End If
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)

                ' Set Provision Period to Current Date 
                SetCurrentPeriod()
            End If
        End If

    End Sub
#End Region

    Private Sub chkProvisionPeriod_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProvisionPeriod.CheckedChanged

        If IsDesignerHosted() Then
            Exit Sub
        End If

        If chkProvisionPeriod.Checked Then
            cbxProvisionPeriod.Visible = True
        Else
            cbxProvisionPeriod.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Provision types are loaded once, on the first visibility change outside the designer.
    ''' Display reads these rows, so it should be called after this has run.
    ''' </summary>
    Private Sub TortenixDateRange_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        'Lookup Provision Type 
        If Not m_initialised Then
            If Not IsDesignerHosted() Then
                ComboLookup.LookupProvisionType(cbxProvisionType)

                m_initialised = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks up the parent chain. It returns False at the first control without a site, so design
    ''' mode on any ancestor above that control is not detected.
    ''' </summary>
    Public Function IsDesignerHosted() As Boolean
        Dim oControl As Control = Me
        While (oControl IsNot Nothing)
            If oControl.Site Is Nothing Then
                Return False
            ElseIf oControl.Site.DesignMode = True Then
                Return True
            End If
            oControl = oControl.Parent
        End While
        Return False
    End Function

    ''' <summary>
    ''' Wired with Handles, so it also fires for values set in code, including those set during
    ''' Display.
    ''' </summary>
    Private Sub cbxProvisionPeriod_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxProvisionPeriod.ValueChanged
        If cbxProvisionPeriod.IsItemInList = True Then
            RaiseEvent ProvisionPeriodChanged(cbxProvisionPeriod.Value)
        End If
    End Sub

    ''' <summary>
    ''' Like the period event, this fires for year values set in code, not only for user picks.
    ''' </summary>
    Private Sub cbxPeriodYear_ValueChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPeriodYear.ValueChanged
        If cbxPeriodYear.IsItemInList = True Then
            RaiseEvent ProvisionYearChanged(cbxPeriodYear.Value)
        End If
    End Sub
End Class
