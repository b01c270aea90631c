' Declares the designer-generated half of a wizard form built on frmBase: the tab pages, labels,
' pictures, buttons, radio buttons, combo, field selectors, spell checker and text editor the
' form's layout places, plus private fields for the letter's data source, report document, SQL
' text and schema, connection, document manager and ribbon tab.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.Connector
Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmLetterWizard
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Container for the form's designer-created non-visual components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets handler methods bind to the control's events through Handles
    ''' clauses, and assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents cboEmail As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents AnalysisFieldSelectSection As Tortenix.Insight.AnalysisFieldSelect
    Friend WithEvents UltraSpellChecker1 As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnTemplate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnExistingLetter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents AnalysisFieldSelectOrderBy As Tortenix.Insight.AnalysisFieldSelect
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoDocumentManager As System.Windows.Forms.RadioButton
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoDocumentDefinitionTemplates As System.Windows.Forms.RadioButton
    Friend WithEvents txtLetterContent As Infragistics.Win.UltraWinEditors.UltraTextEditor

    ''' <summary>
    ''' Typed as Object, so any kind of data source can be stored here and members used through it
    ''' are resolved late.
    ''' </summary>
    Private m_DataSource As Object
    Private m_LetterDocument As ReportDocument
    Private m_SQLSchemaInfo As DataTable
    Private m_SQL As String
    ''' <summary>
    ''' This field shares its type's name, which VB permits; inside this class the bare name refers
    ''' to the field.
    ''' </summary>
    Private Connection As Connection
    Private DocumentManager As DocumentManager
    Private RibbonTab As RibbonTab

End Class
