' Backs the "Run Report" workspace tab. The constructor sets the tab title and the workspace type.
' Paragraphs builds its list of four localized introduction texts on first read and keeps it. Each
' tooltip and label property looks up its localized string on every read, passing a key and
' default English text to Language.GetLanguageString.
#Region "Option Statements"
Option Strict On
Option Explicit On
Option Infer Off
#End Region

#Region "Imports"
Imports Tortenix.Core
#End Region


#Region "Tortenix.ViewModels"
Public Class InsightRunReportViewModel
  Inherits InsightWorkspaceBaseViewModel


#Region "Constructor"

  Public Sub New()
    '   initialise the title of the tab and set the workspace type
    '
    Title = "Run Report"
    WorkspaceType = WorkspaceTypeEnum.RunReport
  End Sub

#End Region

#Region "Properties"

  '   declare the workspace paragraphs
  '
  Private m_Paragraphs As List(Of String)

  ''' <summary>
  ''' The list is built once and cached in m_Paragraphs, so every later read returns the same
  ''' instance. ReadOnly only stops the reference from being replaced, so a caller that edits the
  ''' list changes what all later readers see.
  ''' </summary>
  Public ReadOnly Property Paragraphs As List(Of String)
    Get
      '   if paragraphs aren't initialised then do so
      '
      If m_Paragraphs Is Nothing Then
        '   initialise the list and initialise the paragraphs
        '
        m_Paragraphs = New List(Of String)
        '   add the paragraphs
        m_Paragraphs.Add(Language.GetLanguageString("TortenixInsight1_Label", "Welcome the Tortenix Insight data visualization tool.  To produce your report enter any selection criteria requedt on the left and then click on the 'Display Report' icon located on the left of the bottom toolbar"))
        ' The order of the Add calls sets the order in which the paragraphs appear in the list.
        m_Paragraphs.Add(Language.GetLanguageString("TortenixInsight2_Label", "Insight will select the required data from the database and display it as a report. It will also display the data in a tabular form and this can be accessed by clicking on the 'Data' tab.  You can perform various data manipulations including applying filters."))
        m_Paragraphs.Add(Language.GetLanguageString("TortenixInsight3_Label", "Clicking back on the report tab will reproduce the report with the manipulated data.  For further information on manipulating the data please refer to the help guide."))
        m_Paragraphs.Add(Language.GetLanguageString("TortenixInsight4_Label", "You can also modify the design of the report by clicking on the 'Edit' icon.  Modified reports can be saved so that the changes are applied to all future productions of the report"))
      End If
      Return m_Paragraphs
    End Get
  End Property

#Region "Language Properties"
  ''' <summary>
  ''' Unlike Paragraphs, nothing is cached here. Each read calls the language lookup again.
  ''' </summary>
  Public ReadOnly Property Help_ToolTip() As String
    Get
      Return Language.GetLanguageString("Help_ToolTip", "Show Help for this Window")
    End Get
  End Property

  Public ReadOnly Property DisplayReport_ToolTip() As String
    Get
      Return Language.GetLanguageString("DisplayReport_ToolTip", "Display Report")
    End Get
  End Property

  Public ReadOnly Property EventDates_Label() As String
    Get
      Return Language.GetLanguageString("EventDates_Label", "Events running between dates")
    End Get
  End Property
#End Region
#End Region

End Class
#End Region
