' Declares one part of a partial form class that builds on frmBase and implements IExtract,
' holding the controls the designer manages: picture boxes, option sets, radio buttons, check
' editors, a date editor, a grid, a tab page, a label, a group box and a status bar. Each control
' is a Friend WithEvents field, so other code in the assembly can reach it and Handles clauses can
' bind to its events.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmExtractPupilPayer
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Each UltraOptionSet shows a list of items, and the user picks one value from it.
    ''' </summary>
    Friend WithEvents optDebtorType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optDirectDebit As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optDebtorTrans As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxPupilPayers As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtpTransaction As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' Nothing here assigns this field, so it stays Nothing until other code in the class sets it.
    ''' </summary>
    Private MenuCaption As String

End Class
