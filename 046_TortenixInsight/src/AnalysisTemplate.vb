' Builds a design-mode AnalysisDocument view that fills this control. CreateTemplate wraps a newly
' defined ReportDocument in portrait, and OpenTemplate wraps a design loaded from a file. Each
' call adds another filling view without removing earlier ones.
Imports Infragistics.Win.UltraWinTabControl

Public Class AnalysisTemplate
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  Public Sub CreateTemplate()
    Dim TortenixDocument As New ReportDocument
    TortenixDocument.DefineTemplate()

    Dim DisplayDocument As New AnalysisDocument("NewTemplate")
    DisplayDocument.TortenixDocument = TortenixDocument
    DisplayDocument.PageSettings.Landscape = False

    ' Layout is suspended while the docked view is added, so Fill docking is applied in one pass
    ' at ResumeLayout.
    Me.SuspendLayout()

    DisplayDocument.Tag = "New Template"
    DisplayDocument.Dock = DockStyle.Fill
    Me.Controls.Add(DisplayDocument)
    Me.ResumeLayout()

    DisplayDocument.ShowNavigation = False
    DisplayDocument.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.EditDesign
  End Sub

  Public Sub OpenTemplate(ByVal FileName As String)
    Dim TortenixDocument As New ReportDocument
    TortenixDocument.OpenDesign(FileName)

    ' DocumentName is read only after OpenDesign, so the view's name and Tag come from the loaded
    ' design rather than from FileName.
    Dim DisplayDocument As New AnalysisDocument(TortenixDocument.DocumentName)
    DisplayDocument.TortenixDocument = TortenixDocument

    Me.SuspendLayout()

    DisplayDocument.Tag = TortenixDocument.DocumentName
    DisplayDocument.Dock = DockStyle.Fill
    Me.Controls.Add(DisplayDocument)
    Me.ResumeLayout()

    DisplayDocument.ShowNavigation = False
    DisplayDocument.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.EditDesign

  End Sub

End Class
