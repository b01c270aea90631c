' Prints the pupil medical notes report by passing the from-date picked on the form to a stored
' procedure. The constructor sets the picker to the current date and time. Each call to
' DefineReports rebuilds the report list with that date and adds only the business name as a
' run-time field.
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

Public Class frmPrintPupilMedicalNotes
    Inherits Tortenix.Dashboard.frmPrintBase


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PupilMedicalNotes"
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        dtpFromDate.DateTime = DateTime.Now
    End Sub

    Protected Overrides Sub DefineReports()

        ' Clearing first keeps repeated calls from stacking reports.
        Reports.Clear()

        Dim rptPupilMedicalNotes As Report
        rptPupilMedicalNotes = Nothing

        rptPupilMedicalNotes = New Report(System.Reflection.Assembly.GetExecutingAssembly(), "PupilMedicalNotes")
        rptPupilMedicalNotes.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value)

        With rptPupilMedicalNotes
            .ReportSQLCommand.CommandText = "[rptx_PupilMedicalNotes]"
            .ReportSQLCommand.CommandType = CommandType.StoredProcedure

            .RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        End With

        Reports.Add(rptPupilMedicalNotes)

    End Sub

End Class
