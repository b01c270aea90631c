' Holds the designer-side declarations of a resource record card form built on frmRecordCardBase:
' Infragistics labels, editors, combos, tab pages, toolbar dock areas and binding sources, plus
' fields for a hire-type value list, a tblResource model and a list of hire/loan records. Dispose
' releases the component container, then always hands off to the base form's own disposal.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmResource
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new control to a field
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents lblResourceType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLocation As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblPurchased As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRefID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRefID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSerialNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblModel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMake As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLocation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkNoLongerHeld As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tabRepairDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtOrderNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents optDisposedOfReason As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tabHireLoan_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents tabRepairDetails_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _tabRepairDetails_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbRepair As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _tabRepairDetails_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabRepairDetails_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _tabRepairDetails_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lblResourceStatusInt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents bsResourceRepair As System.Windows.Forms.BindingSource

#Region "GLOBAL DECLARATIONS..."

    ''' <summary>
    ''' Stays Nothing until some code assigns it; Public, so code outside the form can reach it too.
    ''' </summary>
    Public vlHireType As ValueList
    ''' <summary>
    ''' The field shares its type's name, so inside this class a bare tblResource means this field,
    ''' and the type must be written fully qualified as it is here.
    ''' </summary>
    Private tblResource As Tortenix.DataObject.Models.tblResource

    ''' <summary>
    ''' Starts as Nothing, so the list must be created before anything is added to it.
    ''' </summary>
    Private m_dtoResourceHireLoanList As List(Of Tortenix.DataObject.dtoResourceHireLoan)

#End Region

#Region "SCREEN CONTROLS..."

    Friend WithEvents bsResourceHireLoan As System.Windows.Forms.BindingSource
    Friend WithEvents cbxRepairer As UltraCombo
    Friend WithEvents TortenixResourceHireLoan1 As Tortenix.Dashboard.TortenixResourceHireLoan
    Friend WithEvents txtAccessories As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCondition As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

#End Region

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not when called from a finalizer,
        ' where they may already be finalized.
        If disposing Then
            ' The container can still be Nothing if nothing was ever placed in it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
