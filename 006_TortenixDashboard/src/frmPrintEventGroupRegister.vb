Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Public Class frmPrintEventGroupRegister
    Inherits frmPrintBase

#Region "Public Functions"
    ''' <summary>Handles the Setting of the function key used to load the form</summary>
    Protected Overrides Sub SetFunctionKey()
        ' Keep in step with the constructor, which assigns the same key.
        m_FunctionKey = "PrintEventGroupRegister"
    End Sub


    ''' <summary>Default constructor - Sets the lookup combos and the default function key</summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Code here to initialise any objects used by the form
        m_FunctionKey = "PrintEventGroupRegister"

        'Set the Lookup combos for the object
        ComboLookup.LookupEvent(cbxEvent)

    End Sub

    ''' <summary>Overridden function to handle the case when launching from a record card form with prefilled parameters</summary>
    ''' <param name="FunctionKey">String - function key with which to load the form</param>
    ''' <param name="dGetReportParameters">Delegate to the function on the parent form to set the parameters</param>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        Dim Params As New List(Of Object)
        ' The delegate fills Params and returns whether the form should open; when it returns
        ' False nothing is shown. Params(0) is taken as the event ID.
        If dGetReportParameters.DynamicInvoke(FunctionKey, Params) Then
            Show()
            cbxEvent.Value = Params(0)
            ' Ticking the box fires chkEvent_CheckedChanged, which shows the combo; locking both
            ' controls keeps the printed event fixed to the one passed from the record card.
            chkEvent.Checked = True
            cbxEvent.ReadOnly = True
            chkEvent.Enabled = False
        End If
    End Sub

#End Region

#Region "Private Functions"
    ''' <summary>Handler to toggle the visibility of the event combo based on the status of the check box</summary>
    ''' <param name="sender">Standard UI Control handler parameter</param>
    ''' <param name="e">Standard UI Control handler parameter</param>
    Private Sub chkEvent_CheckedChanged(sender As Object, e As EventArgs) Handles chkEvent.CheckedChanged
        ' The designer starts the combo hidden, so it only shows while the box is ticked.
        If chkEvent.Checked Then
            cbxEvent.Visible = True
        Else
            cbxEvent.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>Define All reports which may be printed using this form - each printable form needs to half on defined report</summary>
    Protected Overrides Sub DefineReports()
        'collect any data required for the report parameters
        Dim pe As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        'Validate the Parameters
        If chkEvent.Checked AndAlso cbxEvent.Value Is Nothing Then
            ' Returning before Reports.Clear leaves the collection as the previous call left it.
            ShowErrorMessage("Please select an event", "Print Event Group Register")
            Return
        ElseIf Not TortenixDateRange1.ValidateDateRange Then
            Return
        End If

        'Clear the reports collection
        Reports.Clear()

        'get a new report variable
        Dim rptEvents As Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "EventGroupRegister")

        'the basic report definition is now created -
        'now add any run time elements - tweaks etc.

        Dim ReportDateRange As String = TortenixDateRange1.getDateRangeString()

        'add and tweaks here
        With rptEvents.ReportSQLCommand
            .Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            .Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
            ' @EventID is always added, with Guid.Empty sent when the box is unticked, so the
            ' stored procedure receives the same three parameters either way.
            If chkEvent.Checked Then
                .Parameters.AddWithValue("@EventID", cbxEvent.Value)
            Else
                .Parameters.AddWithValue("@EventID", Guid.Empty)
            End If
        End With

        With rptEvents
            .RunTimeLocalFields.Add("__ReportTitle", String.Format("Event Register {0}", ReportDateRange))
            .RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)
        End With

        '< * Insert the correct Stored Procedure Name and insert any additional
        'Parameters which technically are appended to the Declaration of the Stored Procedure >
        With rptEvents.ReportSQLCommand
            .CommandText = "rptx_EventGroupRegister"
            .CommandType = CommandType.StoredProcedure
        End With

        'insert the report into the collection and leave
        Reports.Add(rptEvents)

    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overloads Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)
        ' The row must hold an EventID column. Unlike PrintFromRecordCard, the controls stay
        ' editable here and the form opens modally.
        cbxEvent.Value = dr("EventID")
        chkEvent.Checked = True
        MyBase.ShowDialog()
    End Sub
End Class
