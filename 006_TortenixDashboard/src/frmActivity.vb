' Record card for editing one activity record. The constructor wires change tracking and print
' items, fills the combo lookups, and hides controls based on finance and education parameters and
' the customer licence. Populate loads or creates the record, then DisplayData copies it into the
' controls. UpdateData copies the controls back into the record, and ValidateData and UpdateOK
' hand it to the Activity manager. The Modified flag is raised by any tracked control change and
' cleared after display and after a save.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject

Partial Public Class frmActivity

    ''' <summary>
    ''' The record currently on the card, replaced by Populate and read by every other method, so
    ''' those must run after Populate has assigned it.
    ''' </summary>
    Private tblActivity As tblActivity
    Private m_tblParameterFinance As tblParameterFinance

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "Activity"
    End Sub

    Public Sub New()
        InitializeComponent()
        DefineCommunicationAndExtractMenuItems("{ActivityDsc}", "Activities", Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblActivity"))
        ' Each tracked control change marks the form modified; because DisplayData also changes
        ' these controls, it resets Modified at its end.
        AddHandler Me.txtActivityDsc.TextChanged, AddressOf FormDataChanged
        AddHandler Me.cbxActivityGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxDefaultSubject.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkDefaultSubject.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxDiscipline.ValueChanged, AddressOf FormDataChanged

        ' Both print items share one callback, and getReportParameters tells them apart by the
        ' function key passed in.
        Me.AddPrintMenuItem("PrintActivityAnalysis", "Print Activity Analysis", "Print an Activity Analysis for the currently selected Activity", "Print", New dgetReportParameters(AddressOf Me.getReportParameters), True)
        Me.AddPrintMenuItem("PrintWaitingList", "Print Waiting List", "Print a Waiting List for the currently selected Activity", "Print", New dgetReportParameters(AddressOf Me.getReportParameters), True)
        ComboLookup.LookupLedgerCode(Me.cbxLedgerCode)
        ComboLookup.LookupReportDiscipline(Me.cbxDiscipline)

        ' With the activity-rate ledger option on, the ledger picker is hidden, but UpdateData
        ' still writes its value into the record.
        Dim UseActivityRateLedger As Boolean = ParameterFinance.tblParameterFinance(ConnectionKey).UseActivityRateLedgerCode

        If UseActivityRateLedger Then
            Me.cbxLedgerCode.Visible = False
            Me.lblLedgerCode.Visible = False
        End If

        ' Hiding the discipline combo does not empty it, so Populate's row-count check on it still
        ' applies without the licence.
        If Common.CurrentCustomer.ReportMasterLicence = False Then
            Me.cbxDiscipline.Visible = False
            Me.lblDiscipline.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityGroups = False Then
            Me.lblActivityGroup.Visible = False
            Me.cbxActivityGroup.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects = False Then
            Me.chkDefaultSubject.Visible = False
            Me.cbxDefaultSubject.Visible = False
        End If

        ' Lookups are filled whether or not the combos were hidden above, which Populate's
        ' row-count checks depend on.
        ComboLookup.LookupActivityGroup(Me.cbxActivityGroup)
        ComboLookup.LookupSubject(Me.cbxDefaultSubject)
        Me.ActiveControl = Me.txtActivityDsc
    End Sub

    ''' <summary>
    ''' Appends report arguments to the caller's list and returns True only for the two known keys.
    ''' The activity analysis gets the activity ID, "A" and the activity group; the waiting list
    ''' gets the activity ID and "A".
    ''' </summary>
    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As System.Collections.Generic.List(Of Object)) As Boolean

        Select Case FunctionKey
            Case "PrintActivityAnalysis"

                Arguments.Add(Me.tblActivity.Activity)
                Arguments.Add("A")
                Arguments.Add(Me.tblActivity.ActivityGroup)
                Return True

            Case "PrintWaitingList"
                Arguments.Add(Me.tblActivity.Activity)
                Arguments.Add("A")
                Return True
            Case Else
                Return (False)
        End Select

    End Function

    ''' <summary>
    ''' Returns whatever string the manager's ValidateActivity produces for the current record.
    ''' </summary>
    Public Overrides Function ValidateData() As String
        Using MgrActivity As New Activity(ConnectionKey)
            Return MgrActivity.ValidateActivity(Me.tblActivity)
        End Using
    End Function

    ''' <summary>
    ''' A Guid compared with Nothing tests for Guid.Empty, so an empty ID starts a new record with
    ''' the padlock in edit mode, while any other ID loads that record in view mode.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As Guid) As Guid

        'Store the DisplayType 
        Me.CurDisplayType = DisplayType

        'Get data from database
        If ID = Nothing Then

            Me.tblActivity = New tblActivity()
            Me.Exists = False

            'Set the padlock
            Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityDsc, EnableType.Edit)

        Else
            Try
                'Synchronise Lookup with View 
                Me.SyncLookupView(ID)

                'Get the record from the manager
                Using MgrActivity As New Activity(ConnectionKey)
                    Me.tblActivity = MgrActivity.GetActivity(ID)
                End Using

                'Set the padlock
                Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityDsc, EnableType.View)

                Me.Exists = True

            Catch ex As Exception

                CoreFunctions.ShowErrorMessage(ex.Message, "Activity")
                ' Exit Function returns Guid.Empty, the same result as the guard failures below;
                ' the previous record stays in place and DisplayData is skipped.
                Exit Function

            End Try

        End If

        'Check if record object was created successfully else create empty object
        If Me.tblActivity Is Nothing Then

            ' Covers a manager that returns Nothing for the ID, so the card falls back to a blank
            ' new record.
            Me.tblActivity = New tblActivity()
            Me.Exists = False

        End If

        ' These checks run after loading, so an existing record is also refused display when
        ' either combo has no rows.
        If Me.cbxActivityGroup.Rows.Count = 0 Then

            CoreFunctions.ShowErrorMessage("Please define one or more Activity Groups before adding Activities", "Activity")

            Return Guid.Empty

        ElseIf Me.cbxDiscipline.Rows.Count = 0 Then

            CoreFunctions.ShowErrorMessage("Please define one or more Disciplines before adding Activities", "Activity")

            Return Guid.Empty

        Else

            'Set the returned ID
            ID = Me.tblActivity.Activity

            ' RecordCardDTO is set before DisplayData so the base form holds the same object the
            ' controls show.
            Me.RecordCardDTO = Me.tblActivity

            'Display the data 
            Me.DisplayData()

            'Return the ID 
            Return ID

        End If

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Modified = True
    End Sub

    ''' <summary>
    ''' In edit mode, for a record not marked deleted, refreshes the lookup list row first: an
    ''' existing record edits the current row, and a new one adds a fresh row to LKView. It then
    ''' saves through the manager and clears Modified; exceptions are rethrown to the caller.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        Try
            'Call this update setup when saving details which are not in the activity grid.

            If Me.CurDisplayType = formDisplayType.Edit Then

                'Only do this if the record state != deleted.
                If Me.tblActivity.ChangeTracker.State <> ObjectState.Deleted Then
                    Dim LKactivity As dtoActivityLookup


                    If Me.Exists Then

                        LKactivity = CType(Me.LKbm.Current, dtoActivityLookup)

                    Else
                        'Create an empty Lookup record
                        LKactivity = New dtoActivityLookup


                        'Add the lookup record 
                        Me.LKView.Add(LKactivity)

                    End If

                    Using ActivityGroupMgr As New ActivityGroup(ConnectionKey)

                        'Get the activity Group
                        ActivityGroupMgr.GetActivityGroup(Me.tblActivity.ActivityGroup)

                    End Using

                    'Assign the lookup values
                    LKactivity.ID = Me.tblActivity.Activity
                    LKactivity.ActivityDsc = Me.tblActivity.ActivityDsc

                    ' The group description comes from the combo's display text, and the type
                    ' description from the selected row's cell, so a group row must be selected at
                    ' this point.
                    LKactivity.ActivityGroupDsc = Me.cbxActivityGroup.Text

                    LKactivity.ActivityTypeDsc = CStr(Me.cbxActivityGroup.SelectedRow.Cells("ActivityTypeDsc").Value)

                    ' Stepping the position away and back, then restoring the saved value, leaves
                    ' the same row current while giving the binding manager a position change to
                    ' react to, so the new lookup values show; restoring LKpos keeps the original
                    ' row even if a step is limited at either end of the list.
                    Dim LKpos As Integer = Me.LKbm.Position
                    Me.LKbm.Position += 1
                    Me.LKbm.Position -= 1
                    Me.LKbm.Position = LKpos

                End If

            End If

            'Create a new Activity manager 
            Using MgrActivity As New Activity(ConnectionKey)
                MgrActivity.UpdateActivity(Me.tblActivity, Me.UpdateContext)
            End Using

            'Set modified to false
            Me.Modified = False

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub DisplayData()

        ' For a new record only the description is set below, and the other controls keep their
        ' current values.
        If Me.Exists Then

            Me.cbxActivityGroup.Value = Me.tblActivity.ActivityGroup

            ' If a subject is set but subjects are turned off, neither branch runs and the
            ' controls stay hidden as the constructor left them.
            If Me.tblActivity.DefaultSubject Is Nothing Then
                Me.cbxDefaultSubject.Visible = False
                Me.chkDefaultSubject.Checked = False

            ElseIf ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects Then

                Me.cbxDefaultSubject.Value = Me.tblActivity.DefaultSubject.Value
                Me.cbxDefaultSubject.Visible = True
                Me.chkDefaultSubject.Checked = True

            End If
            Me.cbxLedgerCode.Value = Me.tblActivity.LedgerCodeID
            Me.cbxDiscipline.Value = Me.tblActivity.ReportDiscipline
        End If

        Me.txtActivityDsc.Text = Me.tblActivity.ActivityDsc

        'Disable modified flag

        Me.Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        Me.tblActivity.ActivityDsc = Me.txtActivityDsc.Text
        Me.tblActivity.ActivityGroup = CType(Me.cbxActivityGroup.Value, Guid)

        ' With subjects off, DefaultSubject keeps whatever value was loaded with the record.
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects Then

            If Me.chkDefaultSubject.Checked Then

                Me.tblActivity.DefaultSubject = CType(Me.cbxDefaultSubject.Value, Guid?)

            Else

                Me.tblActivity.DefaultSubject = Nothing

            End If

        End If

        ' Ledger code and discipline are written even when their controls are hidden.
        Me.tblActivity.LedgerCodeID = CType(Me.cbxLedgerCode.Value, Guid)
        Me.tblActivity.ReportDiscipline = CType(Me.cbxDiscipline.Value, Guid)
    End Sub


    Private Sub frmActivity_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()

    End Sub

    ''' <summary>
    ''' The checkbox also raises FormDataChanged through its other handler, so toggling both shows
    ''' or hides the subject combo and marks the form modified.
    ''' </summary>
    Private Sub chkDefaultSubject_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefaultSubject.CheckedChanged
        Me.cbxDefaultSubject.Visible = Me.chkDefaultSubject.Checked
    End Sub

    Private Sub txtActivityDsc_ValueChanged(sender As Object, e As EventArgs) Handles txtActivityDsc.ValueChanged

    End Sub
End Class
