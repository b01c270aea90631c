' View model for the run report workspace, supplying the localized text its view displays. The
' constructor sets the title and workspace type. Each property asks
' XperiosLanguage.GetLanguageString for its text, passing a resource key and English wording. The
' four introductory paragraphs are built once and cached, while the tooltips and the label are
' looked up again on every read.
Imports Tortenix.Xperios.Core

Public Class InsightRunReportViewModel
    Inherits InsightWorkspaceBaseViewModel

    Public Sub New()
        Title = "Run Report"
        WorkspaceType = WorkspaceTypeEnum.RunReport

    End Sub

    ''' <summary>
    ''' Stays Nothing until Paragraphs is first read.
    ''' </summary>
    Private m_Paragraphs As List(Of String)
    Public ReadOnly Property Paragraphs As List(Of String)
        Get
            ' The four strings are looked up only on the first read. Every later read returns the
            ' same list instance, so any items a caller adds or removes stay in it.
            If m_Paragraphs Is Nothing Then
                m_Paragraphs = New List(Of String)
                m_Paragraphs.Add(XperiosLanguage.GetLanguageString("TortenixInsight1_Label", "Welcome the Tortenix Insight data visualization tool.  To produce your report enter any selection criteria requedt on the left and then click on the 'Display Report' icon located on the left of the bottom toolbar"))
                m_Paragraphs.Add(XperiosLanguage.GetLanguageString("TortenixInsight2_Label", "Insight will select the required data from the database and display it as a report. It will also display the data in a tabular form and this can be accessed by clicking on the 'Data' tab.  You can perform various data manipulations including applying filters."))
                m_Paragraphs.Add(XperiosLanguage.GetLanguageString("TortenixInsight3_Label", "Clicking back on the report tab will reproduce the report with the manipulated data.  For further information on manipulating the data please refer to the help guide."))
                m_Paragraphs.Add(XperiosLanguage.GetLanguageString("TortenixInsight4_Label", "You can also modify the design of the report by clicking on the 'Edit' icon.  Modified reports can be saved so that the changes are applied to all future productions of the report"))
            End If
            Return m_Paragraphs
        End Get
    End Property

    ''' <summary>
    ''' Not cached, so each read repeats the lookup.
    ''' </summary>
    Public ReadOnly Property Help_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property
    Public ReadOnly Property DisplayReport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DisplayReport_ToolTip", "Display Report")
        End Get
    End Property
    Public ReadOnly Property EventDates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EventDates_Label", "Events running between dates")
        End Get
    End Property
End Class
