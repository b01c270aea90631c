' Designer-side declaration of a user control that places an Infragistics toolbar manager with
' four dock areas around a fill panel, a grid and a binding source, and keeps summons and invoice
' lists, a debtor Guid, a callback and context objects as state. Dispose releases the designer
' container before base cleanup.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TortenixSummons
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and only if the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if releasing the components throws, so base cleanup is never skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbSummons As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixSummons_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixSummons_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSummons_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSummons_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixSummons_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tblSummonSource As System.Windows.Forms.BindingSource
    Friend WithEvents dgSummons As Infragistics.Win.UltraWinGrid.UltraGrid

    Private ContainerToolbar As Infragistics.Win.UltraWinToolbars.RibbonTab

    Private m_listSummons As List(Of tblSummon)
    Private m_listInvoice As List(Of tblDLInvoice)

    Private m_Debtor As Guid

    ''' <summary>
    ''' Typed as the base Delegate class, so any delegate type fits and its signature is not checked
    ''' at compile time.
    ''' </summary>
    Private m_dCallBack As [Delegate]
    Private UpdateContext As UpdateContext
    Private Summon As Summon
End Class
