Partial Class frmPupilPayer
    Inherits Tortenix.Dashboard.frmRecordCardBase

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

    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TortenixDebtorBillingAdjustment1 As Tortenix.Dashboard.TortenixDebtorBillingAdjustment
    Friend WithEvents tabDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabCorrespondance As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabRemissions As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLedger As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabOtherInfo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixLedger1 As Tortenix.Dashboard.TortenixLedger
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFaxNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHomeTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFaxNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHomeTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDebtorType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCentre As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpGroup As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpSchool As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCentre As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLastChecked As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblRemission As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkResourceHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpResourceHire As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbxResourceHire As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtContactName As Tortenix.CoreV4.TortenixName
    Friend WithEvents lblMobTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMobTelNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDebtorAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAddress As Tortenix.Dashboard.TortenixAddress
    Friend WithEvents TortenixCustomerNotes1 As Tortenix.Dashboard.TortenixContactActivity
End Class
