' Declares the controls of a finance-parameter form built on frmSingleBase, along with a field for
' a tblParameterFinance model, so that other parts of this partial class can read and write them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmParameterFinance
    Inherits frmSingleBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so Handles clauses can attach to it, and
    ''' assigning a new instance moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents chkDefaultBank As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDebtorAccountNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDebtorAccountNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkChargeShortDsc As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFundingShortDsc As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAlternativeDDRate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkOverallHighestCharge As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' This is the standard Windows Forms NumericUpDown, unlike the Infragistics editors around it.
    ''' </summary>
    Friend WithEvents nudGroupNoOfFreeTerms As NumericUpDown
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkUseSubjectOnParentInvoice As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeVenueOnInvoice As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkUseExternalDebt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHideLookedAfterChildNamesOnInvoices As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBillByRequirement As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkApplyVatToPayers As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Each group box is paired with the option set that follows it.
    ''' </summary>
    Friend WithEvents gbSchoolFunding As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optSchoolFunding As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbCentreFunding As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optCentreFunding As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkIncPupilNamesOnSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' At class level, Dim makes this field Private, and it stays Nothing until it is assigned.
    ''' </summary>
    Dim m_tblParameterFinance As Tortenix.DataObject.Models.tblParameterFinance

End Class
