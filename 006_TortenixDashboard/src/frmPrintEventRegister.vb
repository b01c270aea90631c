' Lets the user choose a date range and, optionally, one event, then builds the event register
' report for the base form to print. DefineReports checks the inputs, empties the base form's
' Reports list and adds one Report that runs a stored procedure with date, event and notes
' parameters. PrintFromRecordCard and RecordCardDisplay both preselect an event and tick the event
' checkbox. PrintFromRecordCard also locks both controls to that event.
Imports Tortenix.CoreV4
Imports System.Reflection

''' <summary>
''' Print Event Register
''' </summary>
Public Class frmPrintEventRegister

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PrintEventRegister"
    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.m_FunctionKey = "PrintEventRegister"
        ComboLookup.LookupEvent(Me.cbxEvent)

    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])

        Dim ParameterData As New List(Of Object)

        ' The delegate gets the function key and the empty list, and is expected to fill the list.
        ' The form is shown only when it returns True, and the first item is taken as the event.
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, ParameterData)) Then
            Me.Show()
            Me.cbxEvent.Value = ParameterData(0)
            Me.chkEvent.Checked = True

            ' Locking both controls keeps the report tied to the record card's event.
            Me.cbxEvent.ReadOnly = True
            Me.chkEvent.Enabled = False
        End If
    End Sub


    Private Sub chkEvent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEvent.CheckedChanged
        ' Hiding the combo does not clear its value. DefineReports ignores that value whenever the
        ' box is unchecked.
        If chkEvent.Checked Then
            Me.cbxEvent.Visible = True
        Else
            Me.cbxEvent.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()

        Dim pe As Tortenix.DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

        ' -- Validate input
        If chkEvent.Checked AndAlso cbxEvent.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an event", "Print Event Schedules")
            Exit Sub
        End If

        If Not TortenixDateRange1.ValidateDateRange() Then
            Exit Sub
        End If

        ' Clearing first stops repeated runs from adding duplicate reports.
        Reports.Clear()

        Dim r As New Report(Assembly.GetExecutingAssembly, "EventRegister")
        Dim sPeriodDescription As String = CStr(TortenixDateRange1.getDateRangeString)

        With r
            .ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            .ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)


            If Me.chkEvent.Checked Then
                .ReportSQLCommand.Parameters.AddWithValue("@EventID", Me.cbxEvent.Value)
            Else
                ' Guid.Empty keeps @EventID present when no event is chosen.
                .ReportSQLCommand.Parameters.AddWithValue("@EventID", Guid.Empty)
            End If


            .ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", Me.chkIncludePupilNotes.Checked)

            .RunTimeLocalFields.Add("__ReportTitle", String.Format("Event Register {0}", sPeriodDescription))
            .RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)

            .ReportSQLCommand.CommandText = "rptx_EventRegister"
            .ReportSQLCommand.CommandType = CommandType.StoredProcedure

        End With
        Reports.Add(r)

    End Sub

    Private Sub frmPrintTimeSheets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.InitialiseFunction()
    End Sub

    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)

        Me.cbxEvent.Value = dr.Item("EventID")
        Me.chkEvent.Checked = True

        ' ShowDialog blocks until the form closes, unlike Show in PrintFromRecordCard.
        Me.ShowDialog()
    End Sub

End Class
