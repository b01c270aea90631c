' Builds the group coach register from a chosen coach route, group and notes option, filling both
' pickers when the form is constructed and reading their current values whenever the report list
' is defined.
Imports Tortenix.CoreV4
Imports Tortenix.Core

Public Class frmPrintGroupCoachPupilListing

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "GroupCoachPupilListing"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupCoachRoute(cbxCoachRoute)
        ComboLookup.LookupGroup(cbxGroup)

    End Sub

    Private Sub frmPrintGroupCoachPupilListing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form has loaded.
        ' call initialise function :

        InitialiseFunction()

    End Sub

    Protected Overrides Sub DefineReports()

        ' Emptying the list first means repeated calls leave one report rather than stacking
        ' copies.
        Reports.Clear()

        Dim mRpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "GroupCoachPupilListing")
        ' The parameters take the controls' values at the moment this runs, so later changes to
        ' the pickers need another call.
        mRpt.ReportSQLCommand.Parameters.AddWithValue("@CoachRoute", cbxCoachRoute.Value)
        mRpt.ReportSQLCommand.Parameters.AddWithValue("@Group", cbxGroup.Value)
        mRpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)
        mRpt.RunTimeLocalFields.Add("__ReportTitle", "Group Coach Register")
        mRpt.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        mRpt.ReportSQLCommand.CommandText = "rptx_GroupCoachPupilListing"
        mRpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(mRpt)

    End Sub

End Class
