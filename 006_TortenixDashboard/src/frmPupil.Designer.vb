Partial Class frmPupil
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabPayers As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabCorrespondence As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabTuition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabGroup As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabExams As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabMedical As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabDiaetary As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblPupil As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblParent1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblParentHomeTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHomePhone As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDOB As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxEthnicGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblUniquePupilID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtUniquePupilID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilName As Tortenix.CoreV4.TortenixName
    Friend WithEvents txtAddress As Tortenix.Dashboard.TortenixAddress
    Friend WithEvents mnuTBB As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuTBBDisplay As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTBBTrialLetter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTBBReminderLetter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTBBCreditDocuments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSchool As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSchoolDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTuition As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAmendTuition As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeAssessment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTerminateTuition As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveTuition As System.Windows.Forms.MenuItem
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAdult As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSENNumber As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dvPupilsAttending As System.Data.DataView
    Friend WithEvents txtSen As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TortenixCorrespondence1 As TortenixContactActivity
    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPupilEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPupilMobile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblConsentDate1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConsentDate4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConsentDate3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConsentDate2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnEMS As Infragistics.Win.Misc.UltraButton
End Class
