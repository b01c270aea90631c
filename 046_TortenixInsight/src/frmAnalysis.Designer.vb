Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAnalysis
    Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager


    Friend WithEvents frmAnalysis_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Left As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Right As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Top As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Bottom As UltraToolbarsDockArea
    Friend WithEvents tcAnalysis As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents tabPageWelcome As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents txtRename As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LoadingCircle As Tortenix.CoreV4.LoadingCircle
    Friend WithEvents MnuSelectPages As mnuSelectPages

    Private LocalMousePosition As Point

    Public Event Progress As ProgressEventHandler
    Public Event ProcessReportObject As ProcessReportObjectEventHandler
    Public Event InsightGetPublishData As InsightGetPublishDataEventHandler
End Class
