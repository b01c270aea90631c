''' <summary>
''' Builds the event teacher list report for a date range, optionally narrowed to one event. The
''' constructor fills the event combo and Load calls InitialiseFunction. DefineReports checks the
''' inputs and then replaces the Reports contents with one report that runs a stored procedure with
''' date and event parameters. PrintFromRecordCard and RecordCardDisplay both preset the event
''' filter from a record before the form is shown. PrintFromRecordCard also locks that filter.
''' </summary>
Public Class frmPrintEventTeacherList
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "PrintEventTeacherList"
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyBase.m_FunctionKey = "PrintEventTeacherList"

        Dashboard.ComboLookup.LookupEvent(cbxEvent)

    End Sub

    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        'Retrieve the relevant report parameters from GetParameters function and show the form
        Dim objParams As New List(Of Object)
        ' The delegate receives the function key and an empty list that it fills. A True result
        ' means parameters were found, and item 0 of the list is taken as the event ID. If it
        ' returns False, the form is not shown.
        If CBool(dGetReportParameters.DynamicInvoke(New Object() {FunctionKey, objParams})) Then
            MyBase.Show()
            'Update appropriate controls

            cbxEvent.Value = objParams.Item(0)
            chkEvent.Checked = True
            ' Locking both controls keeps the event from the record card from being changed or
            ' unchecked.
            cbxEvent.ReadOnly = True
            chkEvent.Enabled = False

        End If

    End Sub

    Private Sub chkEvent_CheckedChanged(sender As Object, e As EventArgs) Handles chkEvent.CheckedChanged
        ' The event combo is visible only while the event filter is checked.
        If chkEvent.Checked = True Then
            cbxEvent.Visible = True
        Else
            cbxEvent.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()

        '''''SCR1696
        Dim TortenixSetting = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)

        ' Both checks exit before Reports.Clear, so a failed check leaves Reports as it was.
        If chkEvent.Checked AndAlso IsNothing(cbxEvent.Value) Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an event", "Print Event Teacher List")
            Exit Sub
        End If
        '''' SCR11661
        If TortenixDateRange1.ValidateDateRange = False Then Exit Sub

        Reports.Clear()

        Dim r As New Report(System.Reflection.Assembly.GetExecutingAssembly, "EventTeacherList")

        Dim sDateString As String = TortenixDateRange1.getDateRangeString


        r.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)

        If chkEvent.Checked Then
            r.ReportSQLCommand.Parameters.AddWithValue("@EventID", cbxEvent.Value)
        Else
            ' With the filter off, Guid.Empty is sent in place of an event ID.
            r.ReportSQLCommand.Parameters.AddWithValue("@EventID", Guid.Empty)
        End If

        ' The title carries the date range text, for example "Event Teacher List " followed by the
        ' string from getDateRangeString.
        r.RunTimeLocalFields.Add("__ReportTitle", String.Format("Event Teacher List {0}", sDateString))
        r.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

        r.ReportSQLCommand.CommandText = "rptx_EventTeacherList"
        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(r)

    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)

        ' Unlike PrintFromRecordCard, this checks the filter but leaves it editable and opens the
        ' form modally.
        cbxEvent.Value = dr("EventID")
        chkEvent.Checked = True
        ShowDialog()

    End Sub
End Class
