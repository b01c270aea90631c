' Defines the school session delivery analysis report, filtered by an optional school and by the
' period chosen in the provision-type control. The form can be opened normally, from a record card
' through a delegate that supplies parameters, or through RecordCardDisplay with a data row. Both
' record-card paths pre-select the school. DefineReports then turns the current selections into
' one stored-procedure report.
Option Explicit On
Option Strict On

Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid

Public Class frmPrintSchoolSessionDeliveryAnalysis
    Inherits Tortenix.Dashboard.frmPrintBase

    Private m_WeekStartChanged As Boolean
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SchoolSessionDeliveryAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(cbxSchool)
        ' This call comes after InitializeComponent because the control must exist first.
        ' DefineReports later reads its period values.
        TortenixProvisionType1.Display()
    End Sub
    ''' <summary>
    ''' The delegate gets the function key and an empty list to fill. The form opens only if it
    ''' returns True, and paraList(0) is then used as the school. For example, a delegate that adds
    ''' one school id and returns True opens the form with that school locked in.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, dGetReportParameters As [Delegate])
        Dim paraList As New List(Of Object)
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, paraList)) Then
            MyBase.Show()
            cbxSchool.Value = paraList(0)
            ' Checking the box fires chkSchool_CheckedChanged, which shows the combo. The combo
            ' and checkbox are then locked so the record card's school cannot be changed or
            ' unfiltered.
            chkSchool.Checked = True
            cbxSchool.ReadOnly = True
            chkSchool.Enabled = False
        End If
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True
        Else
            cbxSchool.Visible = False
        End If

    End Sub
    Protected Overrides Sub DefineReports()
        ' Returns before touching Reports when filtering is on but no school is chosen, so the
        ' earlier report list is left unchanged.
        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a school", "Print School Session Delivery Analysis")
        Else

            Reports.Clear()
            Dim rptData As New Report(System.Reflection.Assembly.GetExecutingAssembly(), "SchoolSessionDeliveryAnalysis")

            If chkSchool.Checked Then
                rptData.ReportSQLCommand.Parameters.AddWithValue("@SchoolId", cbxSchool.Value)
            Else
                ' @SchoolId is added on both branches, so the procedure receives it either way.
                rptData.ReportSQLCommand.Parameters.AddWithValue("@SchoolId", System.Guid.Empty)
            End If
            rptData.ReportSQLCommand.Parameters.AddWithValue("@ProvisionPeriod", TortenixProvisionType1.ProvisionPeriod)
            ' The title embeds the period description, so the printed header matches the
            ' @ProvisionPeriod value passed above.
            rptData.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Session Delivery Analysis for {0}", TortenixProvisionType1.ProvisionPeriodDsc))
            rptData.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
            rptData.ReportSQLCommand.CommandText = "rptx_SchoolSessionDeliveryAnalysis"
            rptData.ReportSQLCommand.CommandType = CommandType.StoredProcedure
            Reports.Add(rptData)
        End If
    End Sub

    Private Sub frmPrintSchoolSchedules_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub
    ''' <summary>
    ''' This path differs from PrintFromRecordCard: it reads the school from the row's SchoolID
    ''' column and leaves the checkbox and combo editable. It also opens the form modally, so the
    ''' call returns only after the form closes.
    ''' </summary>
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, dr As DataRow)
        cbxSchool.Value = dr("SchoolID")

        chkSchool.Checked = True

        MyBase.ShowDialog()
    End Sub
End Class
