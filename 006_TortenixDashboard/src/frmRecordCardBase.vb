' Designer-side part of a record card form built on frmBase. It declares the toolbar manager, the
' toolbar dock areas, the fill panel, the status bar and the loading and ribbon helper controls,
' along with private state for flags, menu items, progress display and extract descriptions.
' Dispose frees the components container before passing control to the base form.
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase

    Private WithEvents tbRecordCardBase As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Public WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Private WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

    ''' <summary>
    ''' The container is released only on an explicit dispose, and only if it was created. The base
    ''' Dispose runs on both paths, so frmBase cleanup is never skipped.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Required by the Windows Form Designer
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These Friend dock areas can be reached by any code in the same assembly, not only by this
    ''' form.
    ''' </summary>
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents LoadingCircle As Tortenix.CoreV4.LoadingCircle
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender

    Dim ffind As frmFind
    Private m_Exists As Boolean
    Private m_Modified As Boolean
    Private m_SuspendSetMenu As Boolean
    Private m_SubstituteColumnNames As Dictionary(Of String, String)
    Private m_DefaultSQLSelect As String
    Private m_htToolDynamicMenuItems As Dictionary(Of String, DynamicMenuItem)
    Dim PrintMenuAdded As Boolean
    Protected UpdateContext As DataObject.UpdateContext

    Private MainTabCtl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Private tblUserTabList As System.ComponentModel.BindingList(Of DataObject.Models.tblUserTab)

    Private m_frmCallInstance As frmCall

    ''' <summary>
    ''' These public fields can be reassigned by any caller. Because LKView is typed Object, uses of
    ''' it are not type-checked at compile time.
    ''' </summary>
    Public RecordCardDTO As DataObject.IRecordCard
    Public LKView As Object
    Public LKbm As Windows.Forms.BindingManagerBase
    Public CurDisplayType As formDisplayType

    ''' <summary>
    ''' Progress maximum and value are both held as Double.
    ''' </summary>
    Private m_progressVisible As Boolean
    Private m_progressText As String
    Private m_progressMaximum As Double
    Private m_progressValue As Double
    Private m_ExtractSingleDesc As String
    Private m_ExtractPluralDesc As String
    Private m_ComInfoList As List(Of CommunicationInfo)

End Class
