' Declares part of the frmReportWizard form, derived from frmBase: its disposal logic, the
' controls it exposes as WithEvents fields, and private fields for a schema table, data source,
' report document, SQL text, connection and document-manager state. Option Explicit On means every
' variable in this file must be declared before use.
Option Explicit On 

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Connector
Imports Microsoft.SqlServer.Management.Smo
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class disposal always runs, even if disposing the
        ' component container throws.
        Try
            ' Components are disposed only on an explicit Dispose call, where disposing is True;
            ' during finalization managed objects must be left alone. The Nothing check covers a
            ' form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, handlers can attach to them with Handles clauses;
    ''' assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents btnAddSummaryAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddSummary As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optSection As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSectionDescription As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlSection As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents AnalysisFieldSelectOrderBy As AnalysisFieldSelect
    Friend WithEvents rdoNewDefinition As System.Windows.Forms.RadioButton
    Friend WithEvents pnlExistingDefinition As System.Windows.Forms.Panel
    Friend WithEvents btnExistingDefinition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtExistingDefinition As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoExistingDefinition As System.Windows.Forms.RadioButton
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Friend WithEvents rdoDocumentManager As RadioButton
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DocumentDefinitions As Tortenix.CoreV4.DocumentDefinitions
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox8 As PictureBox

    ''' <summary>
    ''' These are plain reference fields with no initializers, so each stays Nothing until code
    ''' assigns it.
    ''' </summary>
    Private m_SQLCmdSchemaTable As DataTable
    Private m_DataSource As Object
    Private m_ReportDocument As ReportDocument
    Private m_SQL As String
    Private m_Connection As Connector.Connection

    Private DocumentManager As DocumentManager
    ''' <summary>
    ''' As a Boolean field with no initializer it starts as False, so the form reads as having no
    ''' documents loaded until the flag is set.
    ''' </summary>
    Private DocumentsLoaded As Boolean

End Class
