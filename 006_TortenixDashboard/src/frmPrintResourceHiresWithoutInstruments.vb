' Collects an optional resource-group filter and builds one stored-procedure report definition for
' the inherited print form. The checkbox controls whether the group combo is shown. DefineReports
' validates the selection before it replaces the Reports list with a single configured Report
' carrying its parameter and title fields.
Option Explicit On
Option Strict On

Imports Tortenix.CoreV4

Public Class frmPrintResourceHiresWithoutInstruments
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceStockReport"
    End Sub

    ''' <summary>
    ''' The group combo is filled here, before the form is shown, so it already holds choices when
    ''' the checkbox reveals it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupResourceGroup(cbxResourceGroup)
    End Sub

    Protected Overrides Sub DefineReports()
        ' Validation only matters while filtering is on; with the box unchecked the combo's value
        ' is ignored, so an empty combo is accepted.
        If chkResourceGroup.Checked AndAlso cbxResourceGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Resource group", "ResourceHiresWithoutInstruments")
        Else
            ' Clearing first keeps repeated calls from piling up duplicate report definitions.
            Reports.Clear()
            Dim rptData As New Report(System.Reflection.Assembly.GetExecutingAssembly(), "ResourceHiresWithoutInstruments")
            'Define CommandText below for reports requiring data objects    
            If Not chkResourceGroup.Checked Then
                ' @ResourceGroup is added on both branches, so the stored procedure receives the
                ' parameter whether or not filtering is on.
                rptData.ReportSQLCommand.Parameters.AddWithValue("@ResourceGroup", Guid.Empty)
            Else
                rptData.ReportSQLCommand.Parameters.AddWithValue("@ResourceGroup", cbxResourceGroup.Value)
            End If
            rptData.ReportSQLCommand.CommandText = "rptx_ResourceHiresWithoutInstruments"
            rptData.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ' These run-time fields pass the title and business name to the report layout
            ' alongside the SQL data.
            rptData.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resource Hires Without Instruments"))
            rptData.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
            Reports.Add(rptData)
        End If
    End Sub

    ''' <summary>
    ''' Hiding the combo does not clear its value; DefineReports simply ignores it while the box is
    ''' unchecked.
    ''' </summary>
    Private Sub chkResourceGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceGroup.CheckedChanged

        If chkResourceGroup.Checked Then
            cbxResourceGroup.Visible = True
        Else
            cbxResourceGroup.Visible = False
        End If

    End Sub

    Private Sub frmPrintResourcesInStock_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
