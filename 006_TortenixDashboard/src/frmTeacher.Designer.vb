Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Models

Partial Public Class frmTeacher
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

  Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
  Friend WithEvents TabDetails As UltraTabPageControl
  Friend WithEvents txtJobTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblJobTitle As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtKnownAs As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents cbxFaculty As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents txtEMailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtMobileTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtLandLine1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblKnownAs As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblFaculty As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblBusinessDepartment As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblEMailAddress As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblMobileTelNo As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblHomeTelNo As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents rdoFemale As System.Windows.Forms.RadioButton
  Friend WithEvents rdoMale As System.Windows.Forms.RadioButton
  Friend WithEvents TabPayDetails As UltraTabPageControl
  Friend WithEvents txtPayReference As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtTravelBase As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtDfEENo As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtNINumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblDateFinished As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblPayReference As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTravelBase As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblNINumber As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblDateStarted As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents TabNotes As UltraTabPageControl
  Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents chkQualifiedTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
  Friend WithEvents lblTeacher As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblGeographicalArea As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cbxGeographicalArea As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents lblPoliceCheckSubmit As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblDfEENo As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtTeacherName As Tortenix.CoreV4.TortenixName
  Friend WithEvents lblMinimumHours As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblMaximumHours As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtMinimumHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtMaximumHours As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents cbxContract As Infragistics.Win.UltraWinGrid.UltraCombo
  Friend WithEvents cmMain As System.Windows.Forms.ContextMenu
  Friend WithEvents mnuDeleteActivity As System.Windows.Forms.MenuItem
  Friend WithEvents mnuUpActivity As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDownActivity As System.Windows.Forms.MenuItem
  Friend WithEvents TabOtherInfo As UltraTabPageControl
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents TabCorrespondence As UltraTabPageControl
  Friend WithEvents tabSchedule As UltraTabPageControl
  Friend WithEvents tabPayments As UltraTabPageControl
  Friend WithEvents txtTeacherAddress As TortenixAddress
  Friend WithEvents gbxPaycode As Infragistics.Win.Misc.UltraGroupBox
  Friend WithEvents txtSickPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtBackPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents txtPayCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents lblSickPayCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblBackPayCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblPayCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTravelCode As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents txtExpenseCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents TortenixTeacherPayment1 As TortenixTeacherPayment
End Class
