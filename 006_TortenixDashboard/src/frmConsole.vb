' Partial half of the console form that holds its designer-managed controls and the private fields
' the form's logic uses. Dispose releases the component container only during explicit disposal,
' then always hands off to the base form's Dispose. The other fields group into search state,
' display settings, widget and active-panel lists, timing values for background work, and flags
' for closing and login.
Imports System.Data.SqlClient
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.CoreV4

Imports FunctionManager = Tortenix.CoreV4.frmBase.FunctionManager
Imports EnsembleManager = Tortenix.Models.EnsembleManager
Imports Tortenix.DataProxy.BaseProxy

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clears the component container before the base form disposes itself, so contained components
    ''' are released first.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only when disposing is True, because it may be Nothing; a
            ' finaliser-time call (disposing False) skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents EnsembleHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdMake As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdModel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdSerial As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdName As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdTel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPost As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TxtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboRecordList As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboWebAddress As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboSearch As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlConsoleSearch As System.Windows.Forms.Panel
    Friend WithEvents frmConsole_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    ''' <summary>
    ''' The four toolbar dock areas lack WithEvents, so no method can bind to their events through a
    ''' Handles clause.
    ''' </summary>
    Friend _frmConsole_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend _frmConsole_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend _frmConsole_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend _frmConsole_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents TortenixTaskPanel As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents cmdGoSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ilFunctionsSmall As ImageList
    Friend WithEvents ilFunctionsBig As ImageList
    Friend WithEvents tcDisplay As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblSearchDesc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitTaskBar As SplitContainer
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlActiveBar As Panel
    Friend WithEvents tlpActiveBar As TableLayoutPanel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageWelcome As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ElementHost As Integration.ElementHost
    Friend WithEvents tcMaster As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ElementHost1 As Integration.ElementHost
    ''' <summary>
    ''' Declared without WithEvents, so this field cannot be the source of a Handles clause.
    ''' </summary>
    Friend TortenixDashboardConnection1 As TortenixDashboardConnection
    ''' <summary>
    ''' BackgroundWorker whose work and completion events run through handlers bound by WithEvents.
    ''' </summary>
    Friend WithEvents bwUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboSearchColumn As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender

    ''' <summary>
    ''' Key of the currently selected menu function, paired with the sub-function key below.
    ''' </summary>
    Private CurMenuFunctionKey As String
    Private CurMenuSubFunctionKey As String
    Private SearchInfo As Tortenix.CoreV4.DashboardSearch
#Region "Display Properties"
    ''' <summary>
    ''' Boolean field; it reads False until code assigns it.
    ''' </summary>
    Private Initialised As Boolean
    Private DisplaySettings As DisplaySettings
#End Region
#Region "Variables"
    Private ActivePanelItemList As List(Of ActivePanelItem)
    ''' <summary>
    ''' Loaded widgets keyed by string, so each key maps to at most one Widget instance.
    ''' </summary>
    Private LoadedWidgets As Dictionary(Of String, Widget)
    Private ComputerName As String
    ''' <summary>
    ''' Integer timing values for background work; until assigned, each reads zero.
    ''' </summary>
    Private BackgroundElapseMinutes As Integer
    Private BackgroundElapseSeconds As Integer
    Private CheckForUpdateAfter As Integer
    'Diagnostic
    Private cpuCounter As System.Diagnostics.PerformanceCounter

    ''' <summary>
    ''' Flag governing diagnostic display, paired with the CPU performance counter above.
    ''' </summary>
    Private ShowDiagnostics As Boolean

    ''' <summary>
    ''' XML document field typed as System.Xml.XmlDocument.
    ''' </summary>
    Private FunctionListDoc As System.Xml.XmlDocument
    'ok to close flag
    Private ForceClose As Boolean

    ''' <summary>
    ''' Flag for a login in progress, kept separate from the close flag above it.
    ''' </summary>
    Private LoginInProgress As Boolean

    ''' <summary>
    ''' Typed by the enumBackgroundProcess enumeration nested in this form class, so it holds one of
    ''' that enum's values.
    ''' </summary>
    Private BackgroundProcess As frmConsole.enumBackgroundProcess
#End Region
#Region "Elements"
    ''' <summary>
    ''' Public, unlike the other state fields, so code outside the form can reach the welcome
    ''' element.
    ''' </summary>
    Public TortenixDashboardWelcome As TortenixDashboardWelcome
#End Region
End Class
