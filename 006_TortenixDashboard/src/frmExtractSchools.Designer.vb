Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractSchools
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbManager As UltraToolbarsManager
    Friend WithEvents frmReportWizard_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Left As UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Right As UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Top As UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Bottom As UltraToolbarsDockArea
    Friend WithEvents tcWizard As UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As UltraTabPageControl
    Friend WithEvents lblStart As UltraLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel1 As UltraLabel
    Friend WithEvents UltraLabel2 As UltraLabel
    Friend WithEvents txtReportTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As UltraLabel
    Friend WithEvents UltraTabPageControl4 As UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As UltraTabPageControl
    Friend WithEvents UltraLabel5 As UltraLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel6 As UltraLabel
    Friend WithEvents UltraTabPageControl7 As UltraTabPageControl
    Friend WithEvents UltraLabel12 As UltraLabel
    Friend WithEvents UltraLabel13 As UltraLabel
    Friend WithEvents UltraLabel11 As UltraLabel
    Friend WithEvents UltraTabPageControl2 As UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As UltraTabPageControl
    Friend WithEvents rdoEmail As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWrite As System.Windows.Forms.RadioButton
    Friend WithEvents rdoExtractSQL As System.Windows.Forms.RadioButton
    Friend WithEvents UltraTabPageControl6 As UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As UltraTabPageControl
    Friend WithEvents UltraTabPageControl9 As UltraTabPageControl
    Friend WithEvents rdoSchoolSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSchoolsAll As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSchoolCriteria As System.Windows.Forms.Panel
    Friend WithEvents chkSchoolType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkChargeCategory As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSector As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlLessons As System.Windows.Forms.Panel
    Friend WithEvents rdoIncludeActivityPlan As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIncludeLessons As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDontIncludeLessons As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLessons As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLessonsNone As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLessonNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents rdoActivitiesSpecific As System.Windows.Forms.RadioButton
    Friend WithEvents rdoActivitiesAny As System.Windows.Forms.RadioButton
    Friend WithEvents pnlActivities As System.Windows.Forms.Panel
    Friend WithEvents btnActivityRemoveAll As UltraButton
    Friend WithEvents btnActivityRemove As UltraButton
    Friend WithEvents btnActivityAddAll As UltraButton
    Friend WithEvents btnActivityAdd As UltraButton
    Friend WithEvents rdoNoDebt As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOutstandingDebt As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDebtNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel10 As UltraLabel
    Friend WithEvents UltraLabel14 As UltraLabel
    Friend WithEvents UltraLabel15 As UltraLabel
    Friend WithEvents UltraLabel16 As UltraLabel
    Friend WithEvents cbxSchoolSpecific As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSchoolType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSector As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lvSelectedActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableActivities As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents cbxChargeCategory As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoProduceLabels As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSendSMS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel4 As UltraLabel
    Friend WithEvents UltraLabel8 As UltraLabel
    Friend WithEvents UltraLabel7 As UltraLabel
    Friend WithEvents PDRLessons As TortenixDateRange
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    Private MenuCaption As String
End Class
