' Declares the designer-managed members of a form derived from frmBase: Infragistics panels,
' labels, picture boxes, two tab pages and three check editors, a BindingSource named
' bstblProvisionPeriod, and three private fields holding a save flag, a tblProvisionType record
' and an UpdateContext.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDatabaseSetupWizard
    Inherits Tortenix.CoreV4.frmBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that methods of this class can attach to their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents UltraPanel8 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel38 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel39 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox8 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel42 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPanel9 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel40 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel41 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox9 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents chkDrama As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMusic As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bstblProvisionPeriod As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Starts as False, the Boolean default, until code in this class sets it.
    ''' </summary>
    Private DataIsSaved As Boolean
    Private m_tblProvisionType As tblProvisionType
    ''' <summary>
    ''' The field shares its name with its type, so in expressions inside this class the bare name
    ''' UpdateContext refers to this field.
    ''' </summary>
    Private UpdateContext As UpdateContext

End Class
