' Declares, as a partial form class built on frmBase, the text editors, buttons, labels, radio
' buttons, tab pages, list view, file dialog and status bar that make up a tabbed window. Each
' control field is Friend WithEvents, so it is reachable anywhere in the assembly and its events
' can be bound with Handles clauses anywhere in the class.
Option Explicit On

Imports Infragistics.Win
Imports Tortenix.Connector
Imports Tortenix.Connector.TortenixColumn
Imports Tortenix.CoreV4
Imports Tortenix.Insight.Chart
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPublishWizard
    Inherits Tortenix.CoreV4.frmBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control instance to one moves any
    ''' Handles-bound handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents txtFlatFileName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFlatFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSQLExpressDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSQLExpressdatabase As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccessDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSQLAccessDatabase As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAccessPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDocumentDesc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' WinForms groups radio buttons by parent container, so checking one of these clears the other
    ''' only when both sit in the same container.
    ''' </summary>
    Friend WithEvents rdoMail As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDefault As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' An UltraTabPageControl holds the controls shown on a single tab of an UltraTabControl.
    ''' </summary>
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Friend WithEvents txtEmailSubject As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCCMail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TortenixHTML As Tortenix.CoreV4.TortenixHTML
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvAttachments As Infragistics.Win.UltraWinListView.UltraListView
    ''' <summary>
    ''' This is one shared dialog instance, so its Filter, InitialDirectory and FileName settings
    ''' carry over between ShowDialog calls unless they are reset before each call.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents btnCc As Infragistics.Win.Misc.UltraButton

#Region " Variable declarations "

#End Region

#Region " Forms "

#End Region

End Class
