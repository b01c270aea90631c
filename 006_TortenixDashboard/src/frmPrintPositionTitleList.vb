' Lists staff holding one position title, chosen in a combo box that the constructor fills.
' DefineReports replaces the report list with one report loaded by the name
' PostionTitleListByPositionTitleJSON. It passes the selected title, the function key
' cnst_MENU_HR_Position_Title_List, and a title built from the selection.
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4
Imports System.Reflection

Public Class frmPrintPositionTitleList

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = cnst_Report_Staff_List
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupPositionTitles(cbxPositionTitle)
    End Sub

    Protected Overrides Sub DefineReports()

        Dim lReport As Report
        Reports.Clear()

        lReport = Nothing

        lReport = New Report(Assembly.GetExecutingAssembly, PostionTitleListByPositionTitleJSON)
        ' A title must be selected before this runs, since Value is turned into text with
        ' ToString.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@PositionTitle", cbxPositionTitle.Value.ToString)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FunctionKey", cnst_MENU_HR_Position_Title_List)
        ' For example, a selected title of Teacher produces the report title "Teachers List".
        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("{0}s List", cbxPositionTitle.Value.ToString))
        Reports.Add(lReport)
    End Sub

#Region "Form Load"

    Private Sub frmPrintPositionTitleList_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

#End Region
End Class
