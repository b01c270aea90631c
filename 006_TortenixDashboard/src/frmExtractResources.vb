' Declares the controls of a Windows Forms dialog that inherits frmBase and implements IExtract.
' The code here holds no logic: it declares Friend WithEvents fields for check editors, combos,
' radio buttons, two date-range controls, a status bar and a grid, plus one private caption
' string. Because the fields are WithEvents, any handler declared with a Handles clause binds to
' whichever control instance the field currently holds.
Imports Tortenix.CoreV4

Imports Tortenix.Insight
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.Core

Imports Zendevio.DataProxy

Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject

Imports Zendevio.Models

Imports Tortenix.Models

Imports Tortenix.IDataAccess
Imports Tortenix.Connector

Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmExtractResources
    Inherits Tortenix.CoreV4.frmBase
    Implements CoreV4.IExtract

#Region "- Declarations"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field starts as Nothing until a control instance is assigned to it, so
    ''' reading a field such as this one before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents chkSchoolSpecific As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' WinForms radio buttons placed in the same parent container are mutually exclusive, so
    ''' checking one automatically unchecks its siblings in that container.
    ''' </summary>
    Friend WithEvents rdoHirePupil As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHireSchool As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHireSchoolPupil As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHireTeacher As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHireCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHireNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxCentreSpecific As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacherSpecific As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxSchoolSpecific As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCentreSpecific As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTeacherSpecific As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoRepair As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRepairNotRelevant As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoProduceLabels As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Two separate TortenixDateRange instances are declared here, so each keeps its own range and
    ''' one can change without touching the other.
    ''' </summary>
    Friend WithEvents PDRHire As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents PDRRepair As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid

#End Region

#Region "- Implementation of IExtract"

    ''' <summary>
    ''' Like any String field, this one holds Nothing until a value is assigned to it.
    ''' </summary>
    Private MenuCaption As String

#End Region

End Class
