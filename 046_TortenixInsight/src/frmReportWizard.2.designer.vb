#Region " Imports "
Imports System.Security.Permissions
#End Region

'''<summary>
'''Report Wizard Form
'''</summary>
Partial Public Class frmReportWizard
    Inherits Tortenix.CoreV4.frmBase

    Friend WithEvents tbManager As Global.Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmReportWizard_Fill_Panel As System.Windows.Forms.Panel

    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Left As Global.Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Right As Global.Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Top As Global.Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Bottom As Global.Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tcWizard As Global.Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Global.Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel4 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl3 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnAddReportColumn As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel2 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents txtReportName As Global.Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl4 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel5 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl6 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnRemoveReportColumnAll As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveReportColumn As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddReportColumnAll As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents tvAvailable As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraLabel7 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvSelected As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraLabel6 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnReportColumnsUp As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnReportColumnsDown As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl2 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnGroupDown As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnGroupUp As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel8 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvSelectedGroups As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraLabel9 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvAvailableGroups As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents btnRemoveGroupAll As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveGroup As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddGroupAll As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddGroup As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl9 As Global.Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSummaryDown As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSummaryUp As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvSelectedSummaryFields As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraLabel11 As Global.Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tvAvailableSummaryFields As Global.Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents btnRemoveSummaryAll As Global.Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveSummary As Global.Infragistics.Win.Misc.UltraButton

End Class
