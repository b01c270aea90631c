' Builds one report of possible duplicate pupil or payer records, chosen by a radio button and two
' checkboxes on the form. DefineReports clears the inherited Reports collection and adds a single
' Report whose stored procedure takes the record type and two 0/1 flags, with the title and
' business name as local fields.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolBars

Public Class frmPrintDuplicateAddresses

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintDuplicateAddresses"
    End Sub

    Dim Initialized As Boolean = False

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Initialized = True

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means repeated calls replace the report instead of stacking extra copies.
        Reports.Clear()
        Dim oReport As Report

        oReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ListDuplicateAddresses")
        oReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        ' Whenever the pupil option is unchecked, Payer is sent.
        If rdoPupils.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@DataType", "Pupil")
            oReport.RunTimeLocalFields.Add("__ReportTitle", "Possible Duplicate Pupil Records")
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@DataType", "Payer")
            oReport.RunTimeLocalFields.Add("__ReportTitle", "Possible Duplicate Payer Records")
        End If
        If chkSamePostCode.Checked Then
            ' Flags go as integers, so ticking both boxes sends 1 and 1.
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CheckSamePostCode", 1)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CheckSamePostCode", 0)
        End If
        If chkSameAddress.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CheckSimularAddress", 1)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@CheckSimularAddress", 0)
        End If
        ' Parameter names above must match this procedure's, spelling included.
        oReport.ReportSQLCommand.CommandText = "rptx_ListDuplicateAddresses"
        oReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(oReport)
    End Sub

    Private Sub frmPrintParentalBilling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Call Base Form On load
        InitialiseFunction()

    End Sub

End Class
