Partial Class frmParameterFinance
    Inherits Tortenix.Dashboard.frmSingleBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblAt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tcBilling As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tpNonDirectBilling As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tpDirectBilling As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tcDirectBilling As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tpSchools As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbSchoolEnrolmentRemission As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbSZeroEnrolment As System.Windows.Forms.RadioButton
    Friend WithEvents rbSApplyRemission As System.Windows.Forms.RadioButton
    Friend WithEvents rbSNoApplyRemission As System.Windows.Forms.RadioButton
    Friend WithEvents gbSchoolEnrolmentFee As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblSchoolEnrolmentFee As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rbSchoolEnrolmentFeeFirstTermOfFirstLesson As System.Windows.Forms.RadioButton
    Friend WithEvents rbSchoolEnrollmentForFirstTermOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbSchoolNoEnrolmentFee As System.Windows.Forms.RadioButton
    Friend WithEvents gbSchoolLessons As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbSSingleHighestCharge As System.Windows.Forms.RadioButton
    Friend WithEvents rbSChargeEachLesson As System.Windows.Forms.RadioButton
    Friend WithEvents tpSiblings As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbxSiblingAmount As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtFifthDiscount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl5thDiscount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFourthDiscount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl4thDiscount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtThirdDiscount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl3rdDiscount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSecondDiscount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl2ndDiscount As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFirstDiscount As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblIstChild As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbSiblings As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbDiscountPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents rbDiscountAmount As System.Windows.Forms.RadioButton
    Friend WithEvents gbApplyDiscount As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ckbSchoolTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ckbMusicTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tpGroups As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbGroupEnrolmentFee As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblGroupEnrolmentFee As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rbEEnrolmentFeeForFirstTermOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbENoEnrolmentFee As System.Windows.Forms.RadioButton
    Friend WithEvents gbGroupEnrolmentRemission As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbEZeroEnrolment As System.Windows.Forms.RadioButton
    Friend WithEvents rbEApplyRemission As System.Windows.Forms.RadioButton
    Friend WithEvents rbENoRemission As System.Windows.Forms.RadioButton
    Friend WithEvents gbGroupMembership As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ckbPrintApplicationInvoice As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tpCentres As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbCentreEnrolmentFee As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblCentreEnrolmentFee As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rbMCEnrolmentFeeForFirstTermLesson As System.Windows.Forms.RadioButton
    Friend WithEvents rbMCEnrolmentFeeForFirstTermOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbMCNoEnrolmentFee As System.Windows.Forms.RadioButton
    Friend WithEvents gbCentreEnrolmentRemission As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbMCZeroEnrolment As System.Windows.Forms.RadioButton
    Friend WithEvents rbMCApplyRemission As System.Windows.Forms.RadioButton
    Friend WithEvents rbMCDoNotApplyRemission As System.Windows.Forms.RadioButton
    Friend WithEvents gbCentreLessons As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbMCSingleHighestCharge As System.Windows.Forms.RadioButton
    Friend WithEvents rbMCChargeForEachLesson As System.Windows.Forms.RadioButton
End Class
