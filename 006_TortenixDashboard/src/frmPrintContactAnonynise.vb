' Builds the print setup for the ContactAnonynise report by registering one stored-procedure
' report with the base print form. The base form receives the function key from SetFunctionKey and
' the report list from DefineReports. No parameters or run-time fields are added, so the procedure
' gets no values from this form.
Imports Tortenix.CoreV4
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView



Public Class frmPrintContactAnonynise
    Inherits Tortenix.Dashboard.frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintAnonynise"
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means repeated calls leave only one report in the list.
        Reports.Clear()

        Dim rptContactAnonynise As Report

        rptContactAnonynise = Nothing
        rptContactAnonynise = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "ContactAnonynise")

        With rptContactAnonynise
            .ReportSQLCommand.CommandText = "[rptx_ContactAnonynise]"
            .ReportSQLCommand.CommandType = CommandType.StoredProcedure
        End With

        Reports.Add(rptContactAnonynise)

    End Sub
End Class
