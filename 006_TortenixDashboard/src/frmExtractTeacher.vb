' Declares the controls and private state of a Windows Form Designer extract form that inherits
' frmBase and implements IExtract. The fields cover date-range pickers, a status date,
' output-format radio buttons, a grid, school department and area filters, and an events tab with
' paired available and selected lists. Every control field is Friend WithEvents, so it can be
' reached from anywhere in the assembly, and any Handles clause in the class binds to whatever
' object the field currently holds.
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase
    Implements IExtract

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a different control to one of these WithEvents fields detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one, so a control replaced at run
    ''' time keeps its handlers.
    ''' </summary>
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PDRGroup As TortenixDateRange
    Friend WithEvents PDRCentre As TortenixDateRange
    Friend WithEvents PDRSchoolLessons As TortenixDateRange
    Friend WithEvents PDRLessons As TortenixDateRange
    Friend WithEvents gbxStatus As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dtpStatus As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxSchoolDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSchoolArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSchoolDepartment As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchoolArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pdrEvents As TortenixDateRange
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlEvents As System.Windows.Forms.Panel
    Friend WithEvents lvSelectedEvents As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableEvents As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents btnActivityRemoveAllEvent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnActivityRemoveEvent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnActivityAddAllEvent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnActivityAddEvent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents rdoEventNotAttend As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEventAny As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEventSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEventNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Like every field here, these check editors are Nothing until something assigns them, so
    ''' reading their state before the form's controls are created would fail.
    ''' </summary>
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' The attribute applies only to the declaration that follows it and hides that field from the
    ''' debugger's variable windows; it has no effect at run time.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _DynamicMenuItem As Tortenix.CoreV4.DynamicMenuItem

    ''' <summary>
    ''' MenuCaption has no initializer, so it holds Nothing until code assigns it, and any string
    ''' use before then must allow for that.
    ''' </summary>
    Private MenuCaption As String
End Class
