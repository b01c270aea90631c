Partial Class frmParameterFinance
    Inherits frmSingleBase

    Friend WithEvents txtMC3Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMC2Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMC1Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlSchoolMultiActivityDiscount As Panel
    Friend WithEvents txtSchool5Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSchool4Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSchool3Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSchool2Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSchool1Discount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ckbInstrumentHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rbEMutiValue As RadioButton
    Friend WithEvents rbEMutiPercentage As RadioButton
    Friend WithEvents rbMCMutiPercentage As RadioButton
    Friend WithEvents rbMCMutiValue As RadioButton
    Friend WithEvents rbSMutiPercentage As RadioButton
    Friend WithEvents rbSMutiValue As RadioButton
    Friend WithEvents Label28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEarlyFinishPercentage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkEarlyFinishDiscount As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkApplyVatToAdults As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoActivityRateDurationPupil As RadioButton
    Friend WithEvents rdoActivityRateDurationLesson As RadioButton
    Friend WithEvents Label29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tpInstruments As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkIncRefIDOnParentInvoice As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncSerialNoOnParentInvoice As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPayClaimsRequireAuthorization As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TabCustomer As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tbFormLayout As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tbSchedules As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tbNaming As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkincNonDeliveredZeroChargeItemsOnSchoolInvoices As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkincTeacherNameOnSchoolInvoices As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
