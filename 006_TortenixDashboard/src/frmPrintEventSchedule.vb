Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

Public Class frmPrintEventSchedule
    Inherits frmPrintBase
#Region "Public Functions"
    ''' <summary>Handles the Setting of the function key used to load the form</summary>
    Protected Overrides Sub SetFunctionKey()
        ' Keep in step with the constructor, which assigns the same key.
        m_FunctionKey = "PrintEventSchedule"
    End Sub


    ''' <summary>Default constructor - Sets the default function key</summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Code here to initialise any objects used by the form
        m_FunctionKey = "PrintEventSchedule"

    End Sub

#End Region

    ''' <summary>Define All reports which may be printed using this form - each printable form needs to half on defined report</summary>
    Protected Overrides Sub DefineReports()
        'collect any data required for the report parameters
        Dim pe As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        'Validate the Parameters
        If Not TortenixDateRange1.ValidateDateRange Then
            ' Returning before Reports.Clear leaves the collection as the previous call left it,
            ' so an invalid range adds no report.
            Return
        End If

        'Clear the reports collection
        Reports.Clear()

        'get a new report variable
        Dim rptEvents As Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "EventSchedule")

        'the basic report definition is now created -
        'now add any run time elements - tweaks etc.

        Dim ReportDateRange As String = TortenixDateRange1.getDateRangeString()

        'add and tweaks here
        With rptEvents.ReportSQLCommand
            .Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
            .Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        End With

        With rptEvents
            ' The title is "Event Schedule", a space, then the text getDateRangeString returned.
            .RunTimeLocalFields.Add("__ReportTitle", String.Format("Event Schedule {0}", ReportDateRange))
            .RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)
        End With

        '< * Insert the correct Stored Procedure Name and insert any additional
        'Parameters which technically are appended to the Declaration of the Stored Procedure >
        With rptEvents.ReportSQLCommand
            ' The stored procedure must take @FromDate and @ToDate, the only parameters added
            ' above; unlike the register form, no @EventID is sent.
            .CommandText = "rptx_EventSchedule"
            .CommandType = CommandType.StoredProcedure
        End With

        'insert the report into the collection and leave
        Reports.Add(rptEvents)

    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

End Class
