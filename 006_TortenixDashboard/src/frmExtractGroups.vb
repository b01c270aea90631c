' Holds the designer-side half of a form class that inherits frmBase and implements IExtract: a
' Dispose override plus the fields for its controls. The controls are Infragistics combos, list
' views, check editors, a grid and a status bar, alongside standard picture boxes and radio
' buttons. Dispose first releases the designer's component container and then always hands off to
' the base form.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Documents.Excel
Imports Tortenix.CoreV4
Imports Tortenix.Insight
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractGroups
    Inherits frmBase
    Implements IExtract

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base class still cleans up even if disposing the
        ' component container throws.
        Try
            ' disposing is False when the call comes from the finalizer, where managed objects
            ' must not be touched; components stays Nothing if the designer never created a
            ' container.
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
    ''' WithEvents lets methods in this class attach to these controls' events through Handles
    ''' clauses, and Friend exposes the controls to the rest of the assembly.
    ''' </summary>
    Friend WithEvents cbxChargeCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lvSelectedActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents cbxGenre As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkGenre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBillingType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    Private MenuCaption As String

End Class
