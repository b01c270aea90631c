Partial Class frmSchool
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSchoolType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPupilCount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSchoolType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxBillingType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblFinancialCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFinancialCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoInvoiced As System.Windows.Forms.RadioButton
    Friend WithEvents rdoInternal As System.Windows.Forms.RadioButton
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDfESNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmailAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDFENumber As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFaxNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFaxNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblBusinessSector As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblGeographicalArea As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabCorrespondence As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLedger As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblSchool As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSchoolName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmContract As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuNewContract As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewPeriod As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeletePeriod As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewContractVariation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteContractVariation As System.Windows.Forms.MenuItem
    Friend WithEvents tabAdjustBilling As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmPupils As System.Windows.Forms.ContextMenu
    Friend WithEvents mniViewPupil As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mniNewApplication As System.Windows.Forms.MenuItem
    Friend WithEvents mniViewApplication As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveContract As System.Windows.Forms.MenuItem
    Friend WithEvents chkAllocatedHoursPlan As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboAllocatedHoursPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tabSchedule As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixCorrespondence As Dashboard.TortenixContactActivity
    Friend WithEvents txtAddress As Dashboard.TortenixAddress
    Friend WithEvents tabOtherInfo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
