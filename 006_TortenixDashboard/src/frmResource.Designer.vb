Partial Class frmResource
    Inherits frmRecordCardBase

    Friend WithEvents txtSupplier As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMake As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtModel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblOrderNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabDetail As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabHireLoan As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtSerialNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxResourceType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxReasonForDisposal As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDisposalDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOriginalValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LocationSection As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLocationSection As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCurrentValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSupplierInvoiceNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSupplierInvoiceNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblResourceStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblResourceFunction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInsuranceValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblInsuranceRef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastTested As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblVariation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOwner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCurrentStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInsuranceRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFunction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtVariation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dgRepairs As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtpPurchase As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtCurrentValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents txtOriginalValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents txtInsuranceValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents dtpDisposalDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cMenuRepair As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuNewRepair As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveRepair As System.Windows.Forms.MenuItem
    Friend WithEvents tabResourceDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpLastTested As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents tabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtNotes As Tortenix.CoreV4.TortenixRichTextEditor
End Class
