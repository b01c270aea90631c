' Designer-generated half of a record-card form, derived from frmRecordCardBase, that declares
' every control and component the form uses: text, numeric and currency editors, option sets,
' radio buttons, check boxes, group boxes, two tab controls, a charges grid with its binding
' source and context menu, and a toolbar manager with four dock areas. Controls are Friend
' WithEvents fields, so handlers in other parts of the partial class can attach to them through
' Handles clauses. The only non-control state is the model record and a value list.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmActivityRate
	Inherits frmRecordCardBase

    ''' <summary>
    ''' Holds non-control components registered with the form so they can be disposed along with it;
    ''' it has no initializer, so it is Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtActivityRateDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbActivityRate As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Uses the classic Windows Forms ContextMenu, not a ContextMenuStrip, so its items are
    ''' MenuItem objects, and code reacts to a choice through their Click event.
    ''' </summary>
    Friend WithEvents mnuActivityRateCharges As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuActivityRateChargesDelete As System.Windows.Forms.MenuItem
    Friend WithEvents gbxChargeType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxChargeFor As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxBandingType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxMultiDiscount As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' An UltraOptionSet shows several items but keeps one selected value, so code reads the choice
    ''' from the option set rather than from separate buttons.
    ''' </summary>
    Friend WithEvents optChargeType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optChargeFor As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optMultiDiscount As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtMultiDiscPercentage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
	Friend WithEvents txtMultiDiscValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
	''' <summary>
	''' The banding-type choices are separate RadioButtons, not an option set. Radio buttons in the
	''' same container clear one another, so finding the choice means checking each Checked
	''' property, and that includes rdoBTPCoachStopNo, which is declared further down.
	''' </summary>
	Friend WithEvents rdoBTSessionDuration As System.Windows.Forms.RadioButton
	Friend WithEvents rdoBTProvisionNo As System.Windows.Forms.RadioButton
	Friend WithEvents rdoBTSessionNo As System.Windows.Forms.RadioButton
	Friend WithEvents rdoBTNone As System.Windows.Forms.RadioButton
	Friend WithEvents rdoBTProvisionDuration As System.Windows.Forms.RadioButton
	Friend WithEvents gbxBandingOption As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents optBandingOpt As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtPupilDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblPupilDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxBillByMethod As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OptBillByMethod As Infragistics.Win.UltraWinEditors.UltraOptionSet
	Friend WithEvents chkAutoAdjustcharge As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents gbxPupilDetail As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents lblChargeFor As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents lblPupilGroupDuration As Infragistics.Win.Misc.UltraLabel
	Friend WithEvents txtPupilGroupDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
	Friend WithEvents chkNoPayerRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents chkNoEnrolmentFee As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents rdoBTPCoachStopNo As System.Windows.Forms.RadioButton
	''' <summary>
	''' Controls placed on an UltraTabSharedControlsPage show on every tab of the control. Controls
	''' on an UltraTabPageControl show only on their own tab.
	''' </summary>
	Friend WithEvents tabRates As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbxLessonType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optLessonType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    ''' <summary>
    ''' BindingSource sits between data and bound controls, so changing its DataSource or position
    ''' updates those controls without touching them directly.
    ''' </summary>
    Friend WithEvents BSActivityRateCharge As System.Windows.Forms.BindingSource
    Friend WithEvents tabCharges As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    ''' <summary>
    ''' UltraGrid shows rows from whatever data source it is given and raises row and cell events
    ''' that handlers can use through this WithEvents field.
    ''' </summary>
    Friend WithEvents dgActivityRateCharge As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' These four dock areas, for the left, right, top and bottom edges, host the toolbars owned by
    ''' tbActivityRateCharge around the fill panel.
    ''' </summary>
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbActivityRateCharge As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblActivityRateShortDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtActivityRateShortDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTuitionCredit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSuppressAllDiscounts As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtActivityRateNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkNoMultiDiscount As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents chkNoSiblingDiscount As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents chkNoActivityRemission As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents gbxFreeGroupMembership As Infragistics.Win.Misc.UltraGroupBox
	Friend WithEvents chkGroupFreeIfInCentreLesson As Infragistics.Win.UltraWinEditors.UltraCheckEditor
	Friend WithEvents chkGroupFreeIfInSchoolLesson As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' Holds the model record the form works on. It starts as Nothing until code assigns a record.
    ''' </summary>
    Private tblActivityRate As Global.Tortenix.DataObject.Models.tblActivityRate
    ''' <summary>
    ''' Dim at class level makes the field Private. An Infragistics ValueList holds value and
    ''' display-text pairs that an editor or grid column can offer as a drop-down.
    ''' </summary>
    Dim vlLessonBandTypes As Infragistics.Win.ValueList
End Class
