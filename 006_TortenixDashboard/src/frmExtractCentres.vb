' Declares the designer-managed controls of a form that inherits frmBase and implements IExtract:
' four drop-down grid combos, two list views, four radio buttons, a date range control, a grid,
' two check editors and a status bar. Its Dispose override releases the components container
' before handing off to the base class.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractCentres
    Inherits Tortenix.CoreV4.frmBase
    'Extract Components
    Implements Tortenix.CoreV4.IExtract

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, no managed components are touched, and components can be
            ' Nothing if the designer never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Being declared WithEvents, these combos and the other controls can have handlers attached
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents cbxCentreSpecific As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxChargeCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lvSelectedActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoSendSMS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Unlike the other controls, this one is a Tortenix date range control rather than a WinForms
    ''' or Infragistics control.
    ''' </summary>
    Friend WithEvents PDRLessons As TortenixDateRange
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Menu Caption
    Private MenuCaption As String
End Class
