' A record card for editing one provision type together with its provision periods (terms).
' Populate loads or creates the entity, binds its period collection to the grid, and hands it to
' DisplayData, which copies fields into the controls; UpdateData copies them back, and
' ValidateData and UpdateOK save through the ProvisionType business object. Toolbar commands
' generate periods, mark a period deleted, or toggle half-term breaks, while the period type code
' ("A", "T" or "U") decides which tabs, ribbon tab and panels are shown. Date edits in the grid
' are checked against linked billing periods and, with changes reported by the non-working-time
' control, widen a first/last changed date range.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports Infragistics.Win

Public Class frmProvisionType
  Inherits frmRecordCardBase
#Region "Declarations"
  ''' <summary>
  ''' The entity under edit, replaced on each Populate; the grid is bound to its period collection,
  ''' so grid edits, toolbar actions and UpdateData all write into this one object graph.
  ''' </summary>
  Private tblProvisionType As DataObject.Models.tblProvisionType
  Private m_AcademicYearStart As Date
  Private m_AcademicYearEnd As Date

  ''' <summary>
  ''' Earliest and latest dates touched since the last Populate; Nothing means no change recorded
  ''' yet, and updateModificationDates only ever widens the range.
  ''' </summary>
  Private m_FirstDateChanged As Date
  Private m_LastDateChanged As Date
  ''' <summary>
  ''' Set when a period date or non-working time changes and cleared by Populate.
  ''' </summary>
  Private m_RediariseRequired As Boolean = False
  Private m_tblCalendarExcludeDates As List(Of DataObject.Models.tblCalendarExcludeDate)
  ''' <summary>
  ''' Mirrors the entity's DefineProvisionBreaks: loaded in DisplayData, toggled by the
  ''' ShowHalfTerms tool, passed to GetNewProvisionPeriods and written back in UpdateData.
  ''' </summary>
  Private m_DefineProvisionBreaks As Boolean
  ''' <summary>
  ''' Only DisplayNonComplexVersion sets this to False; Populate reads it when creating a new
  ''' record.
  ''' </summary>
  Private m_ComplexType As Boolean = True       'Default to complex provision type 
  Private m_listAdhocProvisionPeriods As List(Of DataObject.Models.tblProvisionPeriod)
  ''' <summary>
  ''' Assigning Nothing to an Integer gives 0; UpdateOK later sets it from the current date.
  ''' </summary>
  Private currentAcademicYear As Integer = Nothing


#End Region

  Protected Overrides Sub SetFunctionKey()
    m_FunctionKey = "ProvisionType"
  End Sub


#Region "Form Handlers"

  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    DefineCommunicationAndExtractMenuItems("{ProvisionTypeDsc}", "Provision Types", Common.PluginDefinition.GetCommunicationInfo("tblProvisionType"))
    ' Add the Toolbar to the screen
    Dim tabTerms As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Terms", "Terms", False)
    ' The "ProvisionType_" prefix passed here matches the tool keys that ToolBarClick tests.
    CoreFunctions.MergeToolbar("ProvisionType_", tabTerms, tbProvisionType)

    ComboLookup.LookupYears(Me.cbxAcademicYear)
    ComboLookup.LookupProvisionFrequency(Me.cbxFrequency)

    ' Carries the current user ID and is passed to UpdateProvisionType when saving.
    UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, "Provision Type")

    ' Header field edits only raise the Modified flag; a period type change goes through
    ' refreshPeriodType, which also sets it.
    AddHandler Me.txtProvisionTypeDsc.TextChanged, AddressOf FormDataChanged
    AddHandler Me.optPeriodType.ValueChanged, AddressOf optPeriodType_ValueChanged
    AddHandler Me.cbxFrequency.ValueChanged, AddressOf FormDataChanged
    AddHandler Me.txtDefaultSessions.ValueChanged, AddressOf FormDataChanged
    AddHandler Me.txtDefaultDuration.ValueChanged, AddressOf FormDataChanged

    ' AfterCellUpdate is attached here and detached around each bulk period generation in
    ' ToolBarClick.
    dgProvisionPeriods_AddHandlers()

    ' The zero entry is added as Int16 (0S) to match the loop values; the list ends up with 54
    ' items: "Maximum Available" for 0, then 1 to 53 shown as their own numbers.
    Dim valListNoOfSessions As New Infragistics.Win.ValueList
    valListNoOfSessions.ValueListItems.Add(0S, "Maximum Available")
    Dim sessionCount As Int16
    For sessionCount = 1 To 53
      valListNoOfSessions.ValueListItems.Add(sessionCount, sessionCount)
    Next
    Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("DefaultSessions").ValueList = valListNoOfSessions
    ' When the education parameter turns max sessions off, the column is hidden and given no value
    ' list; otherwise 0 displays as "None".
    If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions = False Then
      Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("DefaultMaxSessions").Hidden = True
    Else
      Dim valListNoOfSessionsMax As New Infragistics.Win.ValueList
      valListNoOfSessionsMax.ValueListItems.Add(0S, "None")
      For sessionCount = 1 To 53
        valListNoOfSessionsMax.ValueListItems.Add(sessionCount, sessionCount)
      Next
      Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("DefaultMaxSessions").ValueList = valListNoOfSessionsMax
    End If

    Me.ActiveControl = Me.txtProvisionTypeDsc
  End Sub

  ''' <summary>
  ''' Returns the key of the entity now shown; if loading throws, an error is shown and the default
  ''' empty Guid is returned with nothing bound or displayed.
  ''' </summary>
  Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid
    Me.txtProvisionTypeDsc.Focus()

    Me.CurDisplayType = DisplayType
    Me.m_tblCalendarExcludeDates = New List(Of DataObject.Models.tblCalendarExcludeDate)

    ' A Guid compared with Nothing is compared with Guid.Empty, so an empty ID means a new record.
    If ID = Nothing Then
      tblProvisionType = New DataObject.Models.tblProvisionType
      Me.Exists = False

      ' In non-complex mode the period type choice is hidden and the new record is given a fixed
      ' description.
      If Me.m_ComplexType = True Then
        optPeriodType.Visible = True
      Else
        optPeriodType.Visible = False
        Me.txtProvisionTypeDsc.Text = "Academic Terms"
      End If

      PadlockExtender1.SetEnablePadlock(txtProvisionTypeDsc, CoreV4.EnableType.Create)

    Else

      Try
        SyncLookupView(ID)
        Using BO As New ProvisionType(Common.ConnectionKey)
          tblProvisionType = BO.GetProvisionType(ID)
        End Using
        Me.Exists = True
        PadlockExtender1.SetEnablePadlock(txtProvisionTypeDsc, CoreV4.EnableType.Update)
      Catch ex As Exception
        CoreFunctions.ShowErrorMessage(ex.Message, "ProvisionType")
        Exit Function
      End Try

      ' Saved records never show the period type choice, so their type cannot be changed here.
      optPeriodType.Visible = False

    End If

    ' If GetProvisionType returned Nothing, a fresh unsaved entity is bound instead, so the lines
    ' below never work on Nothing.
    If tblProvisionType Is Nothing Then
      tblProvisionType = New DataObject.Models.tblProvisionType
      Me.Exists = False
    End If


    ' With DataMember "tblProvisionPeriods", the grid shows the entity's child period collection
    ' through this binding source.
    Me.tblProvisionPeriodBindingSource.DataSource = Me.tblProvisionType

    Me.dgProvisionPeriods.DataSource = Me.tblProvisionPeriodBindingSource
    Me.dgProvisionPeriods.DataMember = "tblProvisionPeriods"
    ID = tblProvisionType.ProvisionType
    Me.RecordCardDTO = tblProvisionType

    Me.TortenixNonWorkingTime.Display(m_FunctionKey, tblProvisionType)

    ' Runs after binding so that refreshPeriodType, called inside it, can reach the grid's
    ' columns.
    DisplayData()

    ' Reset after display so the values just loaded start a fresh, empty change range.
    m_FirstDateChanged = Nothing
    m_LastDateChanged = Nothing
    m_RediariseRequired = False

    With Me.dgProvisionPeriods.DisplayLayout.Bands(0).SortedColumns
      .Clear()
      ' False means ascending, so periods list in FromDate order.
      .Add("FromDate", False)
    End With

    Return ID
  End Function

#End Region


#Region "SaveButton"

  Public Overrides Function ValidateData() As String
    Using SR As New ProvisionType(Common.ConnectionKey)
      ' The message string comes straight from ValidateProvisionType on the current entity.
      Return SR.ValidateProvisionType(tblProvisionType)
    End Using
  End Function


  ''' <summary>
  ''' Steps run in order: refresh the lookup row (Properties display only), work out the academic
  ''' year, generate periods for new annual or ad hoc types, refuse a type with no periods, save,
  ''' then save non-working time; any failure shows a message and returns False.
  ''' </summary>
  Public Overrides Function UpdateOK() As Boolean

    Try
      setProgressText("Process Complete.")

      ' In Properties display the lookup list row is updated in place for a saved record, or added
      ' for a new one, so it shows the new ID and description.
      If Me.CurDisplayType = CoreV4.formDisplayType.Properties Then
        If tblProvisionType.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
          Dim activeRecord As DataObject.dtoProvisionTypeLookup
          If Me.Exists = True Then
            activeRecord = CType(Me.LKbm.Current, DataObject.dtoProvisionTypeLookup)
          Else
            activeRecord = Me.LKView.AddNew
          End If
          activeRecord.ID = New Nullable(Of Guid)(tblProvisionType.ProvisionType)
          activeRecord.ProvisionTypeDsc = tblProvisionType.ProvisionTypeDsc
          ' Stepping Position forward and back and then restoring LKpos raises position-change
          ' notifications without leaving the current row; at the last row the +1 is clamped.
          Dim LKpos As Integer = Me.LKbm.Position
          Me.LKbm.Position += 1
          Me.LKbm.Position -= 1
          Me.LKbm.Position = LKpos
        End If
      End If

      ' The academic year is the calendar year unless the month is before the configured start
      ' month: with start month 9, month 3 gives the previous year and month 10 gives the current
      ' one.
      If Now.Month < ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth Then
        Me.currentAcademicYear = Now.Year - 1
      Else
        Me.currentAcademicYear = Now.Year
      End If

      Using BO As New ProvisionType(Common.ConnectionKey)
        ' Annual ("A") and ad hoc ("U") types hide the periods tab, so their periods are generated
        ' here, but only while the entity is still in the Added state.
        If (tblProvisionType.PeriodType = "A") OrElse (tblProvisionType.PeriodType = "U") Then
          If tblProvisionType.ChangeTracker.State = DataObject.Models.ObjectState.Added Then
            BO.GetNewAnnualProvisionPeriods(tblProvisionType)
          End If
        End If

        ' Checked after generation, so a new annual or ad hoc type passes once generation has
        ' added a period; term types rely on periods added through the toolbar.
        If tblProvisionType.tblProvisionPeriods.Count = 0 Then
          CoreFunctions.ShowErrorMessage("Please add at least 1 Provision Period before saving this Provision Type", "Provision Type")
          Return False
        End If
        BO.UpdateProvisionType(Me.UpdateContext, tblProvisionType)
      End Using

      ' Non-working time saves after the provision type; a False result returns False and leaves
      ' Modified set.
      If Not Me.TortenixNonWorkingTime.UpdateOk Then Return False

      Me.Modified = False

      Return True
    Catch ex As Exception
      CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
      Return False
    End Try
  End Function
#End Region

#Region "Toolbars"
  ''' <summary>
  ''' Returns True for each key handled here and False for any other key.
  ''' </summary>
  Public Overrides Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
    Select Case e.Tool.Key
      ' The four add cases differ only in the count string ("1", "3", "6", "12"): commit the
      ' pending grid edit, detach the cell handler, generate periods for the chosen academic year
      ' and start month, then reapply the year filter and FromDate sort, reattach and rebind.
      Case "ProvisionType_AddTerm"
        Me.dgProvisionPeriods.UpdateData()
        dgProvisionPeriods_RemoveHandlers()
        Using BO As New ProvisionType(Common.ConnectionKey)
          BO.GetNewProvisionPeriods(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, m_DefineProvisionBreaks, "1", Me.tblProvisionType)
        End Using
        Me.Modified = True
        Me.dgProvisionPeriods.DisplayLayout.RefreshFilters()
        dgProvisionPeriods_RefreshSort()
        dgProvisionPeriods_AddHandlers()
        Me.dgProvisionPeriods.DataBind()

        Return True
      Case "ProvisionType_Add3Terms"
        Me.dgProvisionPeriods.UpdateData()
        dgProvisionPeriods_RemoveHandlers()
        Using BO As New ProvisionType(Common.ConnectionKey)
          BO.GetNewProvisionPeriods(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, m_DefineProvisionBreaks, "3", Me.tblProvisionType)
        End Using
        Me.Modified = True
        Me.dgProvisionPeriods.DisplayLayout.RefreshFilters()
        dgProvisionPeriods_RefreshSort()
        dgProvisionPeriods_AddHandlers()
        Me.dgProvisionPeriods.DataBind()

        Return True
      Case "ProvisionType_Add6Terms"
        Me.dgProvisionPeriods.UpdateData()
        dgProvisionPeriods_RemoveHandlers()
        Using BO As New ProvisionType(Common.ConnectionKey)
          BO.GetNewProvisionPeriods(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, m_DefineProvisionBreaks, "6", Me.tblProvisionType)
        End Using
        Me.Modified = True
        Me.dgProvisionPeriods.DisplayLayout.RefreshFilters()
        dgProvisionPeriods_RefreshSort()
        dgProvisionPeriods_AddHandlers()
        Me.dgProvisionPeriods.DataBind()

        Return True
      Case "ProvisionType_Add12Terms"
        Me.dgProvisionPeriods.UpdateData()
        dgProvisionPeriods_RemoveHandlers()
        Using BO As New ProvisionType(Common.ConnectionKey)
          BO.GetNewProvisionPeriods(cbxAcademicYear.Value, ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth, m_DefineProvisionBreaks, "12", Me.tblProvisionType)
        End Using
        Me.Modified = True
        Me.dgProvisionPeriods.DisplayLayout.RefreshFilters()
        dgProvisionPeriods_RefreshSort()
        dgProvisionPeriods_AddHandlers()
        Me.dgProvisionPeriods.DataBind()

        Return True
      ' The active period is marked deleted through its change tracker rather than removed from
      ' the collection; with no active row nothing changes.
      Case "ProvisionType_RemoveTerm"
        If Not (dgProvisionPeriods.ActiveRow Is Nothing) Then
          Dim activeRecord As DataObject.Models.tblProvisionPeriod
          activeRecord = CType(Me.dgProvisionPeriods.ActiveRow.ListObject, DataObject.Models.tblProvisionPeriod)
          activeRecord.MarkAsDeleted
          Me.Modified = True
          Me.dgProvisionPeriods.DataBind()
        End If
        Return True

      Case "ProvisionType_ShowHalfTerms"
        m_DefineProvisionBreaks = Not (m_DefineProvisionBreaks)
        ' New records get "Use/Don't Use" wording and saved ones "Show/Hide", although DisplayData
        ' always sets the "Use" wording.
        If Exists = False Then
          SetToolCaption("ProvisionType_ShowHalfTerms", IIf(m_DefineProvisionBreaks, "Don't Use Half Terms", "Use Half Terms"))
        Else
          SetToolCaption("ProvisionType_ShowHalfTerms", IIf(m_DefineProvisionBreaks, "Hide Half Terms", "Show Half Terms"))
        End If
        If m_DefineProvisionBreaks = True Then
          'Set half terms for all records
          For Each existingHalfTerm As DataObject.Models.tblProvisionPeriod In tblProvisionType.tblProvisionPeriods
            ' The break is centred in the period: for a period 84 days long, (84 - 7) \ 2 = 38, so
            ' the break runs from day 38 to day 46. Periods shorter than 7 days get offset 0, so
            ' the break covers the whole period.
            Dim daysDifference As Integer = DateDiff(DateInterval.Day, existingHalfTerm.FromDate, existingHalfTerm.ToDate)
            If daysDifference < 7 Then
              daysDifference = 0
            Else
              daysDifference = (daysDifference - 7) \ 2
            End If
            existingHalfTerm.BreakFromDate = existingHalfTerm.FromDate.AddDays(daysDifference)
            existingHalfTerm.BreakToDate = existingHalfTerm.ToDate.AddDays(0 - daysDifference)
          Next
        Else
          'Clear half terms for all records
          For Each existingHalfTerm As DataObject.Models.tblProvisionPeriod In tblProvisionType.tblProvisionPeriods
            ' Turning breaks off clears the break dates on every period, not only on the visible
            ' year.
            existingHalfTerm.BreakFromDate = Nothing
            existingHalfTerm.BreakToDate = Nothing
          Next
        End If

        Me.Modified = True
        ' Re-run so the break date columns follow the new flag.
        refreshPeriodType()

        Return True

    End Select

    Return False
  End Function


#End Region

  ''' <summary>
  ''' Copies the controls into the entity, then commits any cell still being edited in the grid into
  ''' its period.
  ''' </summary>
  Public Overrides Sub UpdateData()

    Me.tblProvisionType.ProvisionTypeDsc = txtProvisionTypeDsc.Text
    ' The option value holds the type code ("A", "T" or "U") that refreshPeriodType and UpdateOK
    ' test.
    Me.tblProvisionType.PeriodType = Me.optPeriodType.Value
    Me.tblProvisionType.DefineProvisionBreaks = Me.m_DefineProvisionBreaks
    Me.tblProvisionType.DefaultFrequency = Me.cbxFrequency.Value
    Me.tblProvisionType.DefaultSessions = Me.txtDefaultSessions.Value
    Me.tblProvisionType.DefaultDuration = Me.txtDefaultDuration.Value

    Me.dgProvisionPeriods.UpdateData()

  End Sub


  ''' <summary>
  ''' Looks up term-based ("T") provision types and shows the first one; when there are none,
  ''' provisionTypeID stays an empty Guid, so Populate takes its new-record path.
  ''' </summary>
  Public Sub DisplayNonComplexVersion()

    ' Must be set before Populate, which reads it when creating a new record.
    Me.m_ComplexType = False

    Dim provisionTypeID As System.Guid

    Dim provisionTypeList As List(Of DataObject.dtoProvisionTypeLookup)
    Using ep As New ProvisionType(Common.ConnectionKey)
      provisionTypeList = ep.ProvisionTypeLookup(False, False, "T")
    End Using

    If provisionTypeList.Count <> 0 Then
      provisionTypeID = provisionTypeList(0).ID.Value
    Else
      Me.optPeriodType.Value = "T"
    End If

    Me.optPeriodType.Visible = False

    ' The single card has no list of the console's to keep in step.
    Me.Populate(CoreV4.formDisplayType.SingleDisplay, provisionTypeID)

    Me.Show()

  End Sub

  Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.InitialiseFunction
  End Sub

#Region "Display data"

  Private Sub DisplayData()
    Me.txtProvisionTypeDsc.Text = Me.tblProvisionType.ProvisionTypeDsc
    Me.optPeriodType.Value = Me.tblProvisionType.PeriodType
    Me.cbxFrequency.Value = Me.tblProvisionType.DefaultFrequency
    Me.txtDefaultSessions.Value = Me.tblProvisionType.DefaultSessions
    Me.txtDefaultDuration.Value = Me.tblProvisionType.DefaultDuration

    m_DefineProvisionBreaks = Me.tblProvisionType.DefineProvisionBreaks
    ' This caption always uses the "Use/Don't Use" wording, whether or not the record exists.
    SetToolCaption("ProvisionType_ShowHalfTerms", IIf(m_DefineProvisionBreaks, "Don't Use Half Terms", "Use Half Terms"))
    refreshPeriodType()
    ' Must come last: the assignments above fire FormDataChanged and refreshPeriodType, and both
    ' set Modified to True.
    Me.Modified = False

  End Sub

  Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Me.Modified = True
  End Sub
#End Region

  Private Sub dgProvisionPeriods_RefreshSort()
    ' False asks the grid not to regroup rows while re-applying the existing sort.
    Me.dgProvisionPeriods.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
  End Sub

  Private Sub dgProvisionPeriods_AddHandlers()
    AddHandler dgProvisionPeriods.AfterCellUpdate, AddressOf dgProvisionPeriods_AfterCellUpdate
  End Sub
  Private Sub dgProvisionPeriods_RemoveHandlers()
    RemoveHandler dgProvisionPeriods.AfterCellUpdate, AddressOf dgProvisionPeriods_AfterCellUpdate
  End Sub


  Private Sub cbxAcademicYear_ValueChanged(sender As Object, e As EventArgs) Handles cbxAcademicYear.ValueChanged
    ' Skipped before Populate has bound data, and when the combo text is not one of its list
    ' items; otherwise the grid shows only the periods whose PeriodYear equals the chosen year.
    If Not Me.tblProvisionPeriodBindingSource.DataSource Is Nothing Then
      If Me.cbxAcademicYear.IsItemInList() Then
        'Apply the filter 
        With Me.dgProvisionPeriods.DisplayLayout.Bands(0).ColumnFilters("PeriodYear").FilterConditions
          .Clear()
          .Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, Me.cbxAcademicYear.Value)
        End With
        Me.dgProvisionPeriods.DisplayLayout.RefreshFilters()
        Me.dgProvisionPeriods.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
      End If
    End If
  End Sub


  ''' <summary>
  ''' Attached only through dgProvisionPeriods_AddHandlers, so it is silent while periods are being
  ''' generated.
  ''' </summary>
  Private Sub dgProvisionPeriods_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs)
    Me.Modified = True
  End Sub

  ''' <summary>
  ''' Runs only for date columns on a provision type already saved (not in the Added state); break
  ''' dates skip the billing checks but still count as changes.
  ''' </summary>
  Private Sub dgProvisionPeriods_BeforeCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgProvisionPeriods.BeforeCellUpdate
    'Check whether any changes have taken place after the days have been assigned up at least update the date changed 
    If e.Cancel = False Then
      Select Case e.Cell.Column.Key
        Case "FromDate", "FromDate", "ToDate", "BreakFromDate", "BreakToDate"
          If Not (Me.tblProvisionType.ChangeTracker.State = DataObject.Models.ObjectState.Added) Then
            Dim existingProvisionPeriod As DataObject.Models.tblProvisionPeriod = CType(e.Cell.Row.ListObject, DataObject.Models.tblProvisionPeriod)

            Dim DB As New SQLManager(Common.ConnectionKey)

            Dim cmd As New Data.SqlClient.SqlCommand

            Dim sb As New System.Text.StringBuilder
            ' Among billing periods linked to this period through pupil tuition and provision
            ' records, and that contain the period's FromDate, returns the latest FromDate and the
            ' earliest ToDate.
            sb.AppendLine("Select max(tblBillingPeriod.FromDate),Min(tblBillingPeriod.ToDate)")
            sb.AppendLine("	from tblBillingPeriod")
            sb.AppendLine("	inner join tblPupilBillingPeriod on tblPupilBillingPeriod.BillingPeriod=tblBillingPeriod.BillingPeriod")
            sb.AppendLine("	inner join tblPupilTuition on tblPupilTuition.PupilTuitionID=tblPupilBillingPeriod.PupilTuitionID")
            sb.AppendLine("	inner join tblPupilTuitionDetail on tblPupilTuitionDetail.PupilTuitionID=tblPupilTuition.PupilTuitionID")
            sb.AppendLine("	inner join tblPupilProvision on tblPupilProvision.PupilTuitionDetail=tblPupilTuitionDetail.PupilTuitionDetail")
            sb.AppendLine("	inner join tblProvision on tblProvision.Provision=tblPupilProvision.Provision")
            sb.AppendLine("	inner join tblProvisionPeriod on tblProvisionPeriod.ProvisionPeriod=tblProvision.ProvisionPeriod")
            sb.AppendLine("	Where tblProvisionPeriod.ProvisionPeriod= @ProvisionPeriod")
            sb.AppendLine("	and tblProvisionPeriod.FromDate between tblBillingPeriod.FromDate and tblBillingPeriod.ToDate")


            cmd.CommandText = sb.ToString
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 180
            ' The period key is passed as a parameter rather than built into the SQL text.
            cmd.Parameters.AddWithValue("@ProvisionPeriod", existingProvisionPeriod.ProvisionPeriod)


            Dim errInstance As String = ""


            Dim ds As DataSet = DB.ExecuteSelectQuery(cmd, errInstance)
            Dim noOfPupilsSupported As Integer?

            noOfPupilsSupported = Nothing
            Dim billingPeriodMaxDate As Date = Nothing
            Dim billingPeriodMinDate As Date = Nothing
            ' If no billing period matches, the aggregates come back as DBNull, CDate throws, and
            ' both dates stay Nothing, which means no limit applies below.
            Try
              If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                  billingPeriodMaxDate = CDate(ds.Tables(0).Rows(0).Item(0))
                  billingPeriodMinDate = CDate(ds.Tables(0).Rows(0).Item(1))
                End If
              End If
            Catch ex As Exception
            End Try

            Select Case e.Cell.Column.Key
              Case "FromDate"
                ' A Date compared with Nothing is compared with Date.MinValue, so this means a
                ' linked billing period was found.
                If billingPeriodMaxDate <> Nothing Then
                  ' FromDate may not move earlier than the latest linked billing period start, and
                  ' ToDate may not move later than the earliest linked end; a refused edit is
                  ' cancelled before the change range is widened.
                  If CDate(e.NewValue) < billingPeriodMaxDate Then
                    CoreFunctions.ShowMessage("Provision cannot start before the start date " & billingPeriodMaxDate.Date & " of an associated Billing Period - Change the start date of the billing period first", "From Date")
                    e.Cancel = True
                    Exit Sub
                  End If
                End If

              Case "ToDate"
                If billingPeriodMinDate <> Nothing Then
                  If CDate(e.NewValue) > billingPeriodMinDate Then
                    CoreFunctions.ShowMessage("Provision cannot end after the end date " & billingPeriodMinDate.Date & " of an associated Billing Period - Change the end date of the billing period first", "To Date")
                    e.Cancel = True
                    Exit Sub
                  End If
                End If

            End Select
            ' Only accepted edits widen the change range and flag rediarising.
            updateModificationDates(CDate(e.NewValue))
            m_RediariseRequired = True
          End If
      End Select
    End If
  End Sub


  Private Sub dgProvisionPeriods_MouseClick(sender As Object, e As MouseEventArgs) Handles dgProvisionPeriods.MouseClick
    If e.Button = Windows.Forms.MouseButtons.Right Then
      ' Activates the row under the pointer, if any; the popup shows whenever an element is hit,
      ' even one outside a row.
      Dim u As Infragistics.Win.UIElement = Me.dgProvisionPeriods.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
      If Not (u Is Nothing) Then
        Dim g As Infragistics.Win.UltraWinGrid.UltraGridRow = DirectCast(u.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
        If Not (g Is Nothing) Then
          g.Activate()
        End If
        ShowPopupMenu("ProvisionType_PopupMenuProvisionType")
      End If
    End If

  End Sub

  Private Sub optPeriodType_ValueChanged(sender As Object, e As EventArgs)
    refreshPeriodType()
  End Sub

  ''' <summary>
  ''' Period type codes drive layout: "A" and "U" use the wizard style, hide the periods tab, the
  ''' half-terms tool and the Terms ribbon tab, and show the ad hoc panel; "T" shows and selects the
  ''' periods tab, with break columns following the half-term flag. Any other value changes nothing
  ''' but Modified.
  ''' </summary>
  Private Sub refreshPeriodType()
    Select Case optPeriodType.Value
      Case "A"
        lblProvisionDsc.Text = "Tuition, Group Membership and Resource Hires associated with this Provision Type last for a year.  Any charges raised will be for a year.  This type of provision is suitable for annual memberships to groups and annual hires."
        tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        tcMain.Tabs("tabPeriods").Visible = False
        SetToolVisibility("ProvisionType_ShowHalfTerms", False)
        Me.HideRibbonTab("Terms", "Home")
        Me.pnlAdhocOptions.Visible = True
      Case "T"
        ' Term based
        lblProvisionDsc.Text = "Tuition, Group Membership and Resource Hires associated with this Provision Type are based on the terms defined below and are charged each term."
        tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
        tcMain.Tabs("tabPeriods").Visible = True
        tcMain.SelectedTab = tcMain.Tabs("tabPeriods")
        Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("PeriodNo").Hidden = False
        Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("FromDate").Hidden = False
        If Me.m_DefineProvisionBreaks = True Then
          Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("BreakFromDate").Hidden = False
          Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("BreakToDate").Hidden = False
        Else
          Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("BreakFromDate").Hidden = True
          Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("BreakToDate").Hidden = True
        End If
        Me.dgProvisionPeriods.DisplayLayout.Bands(0).Columns("ToDate").Hidden = False
        SetToolVisibility("ProvisionType_ShowHalfTerms", True)
        ' Add the Toolbar to the screen
        Me.ShowRibbonTab("Terms", True)
        Me.pnlAdhocOptions.Visible = False

      Case "U"
        ' Term Adhoc
        lblProvisionDsc.Text = "You can only associate Scheduled Activities with this Provision Type. When an schedule activity is created you specify the start and end dates.  This type of provision is ideal for courses, events, trips etc."
        tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        tcMain.Tabs("tabPeriods").Visible = False
        SetToolVisibility("ProvisionType_ShowHalfTerms", False)
        Me.HideRibbonTab("Terms", "Home")
        Me.pnlAdhocOptions.Visible = True
    End Select
    Modified = True
  End Sub

  ''' <summary>
  ''' Both bounds arrive as Object and are converted to Date by updateModificationDates, so the
  ''' range covers both ends of the change.
  ''' </summary>
  Private Sub TortenixNonWorkingTime_Modified(ByVal firstDateChanged As Object, ByVal lastDateChanged As Object) Handles TortenixNonWorkingTime.Modified
    updateModificationDates(firstDateChanged)
    updateModificationDates(lastDateChanged)
    m_RediariseRequired = True
    Me.Modified = True
  End Sub

  Private Delegate Sub dModifiedCallBack(ByVal firstDateChanged As Date, ByVal lastDateChanged As Date)

  ''' <summary>
  ''' Widens the range: starting empty, day 10 sets both ends to day 10; a later day 2 moves the
  ''' first end to day 2 and leaves the last end at day 10.
  ''' </summary>
  Private Sub updateModificationDates(ByVal date1 As Date)
    If m_FirstDateChanged = Nothing OrElse date1 < m_FirstDateChanged Then m_FirstDateChanged = date1
    If m_LastDateChanged = Nothing OrElse date1 > m_LastDateChanged Then m_LastDateChanged = date1
  End Sub
End Class
