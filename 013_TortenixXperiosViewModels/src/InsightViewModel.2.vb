' Defines the view models for insight workspaces, each with a change-notifying title and workspace
' type. The data workspace keeps an ordered list of document view models (a data grid, report
' editors and pivot grids) plus a selected index that picks the current document. AddReport and
' AddPivotGrid append documents and then select the last one. Each real change of selection asks
' the owning insight view model to refresh its toolbar, so that owner must be set through a
' constructor before any tab is selected. The welcome workspace only sets a fixed title and its
' own type.
Imports System.Collections.ObjectModel

Public Class InsightWorkspaceBaseViewModel
  Inherits BaseViewModel
  Implements IInsightWorkspaceViewModel

  ''' <summary>
  ''' Assigned by the data workspace constructors and read by the SelectedTabIndex setter. The
  ''' welcome workspace never assigns it.
  ''' </summary>
  Protected Friend Property ParentInsightViewModel As InsightViewModel

  Private m_Title As String
  ''' <summary>
  ''' Defaults to Data, and the welcome workspace overrides it in its constructor.
  ''' </summary>
  Private m_WorkspaceType As WorkspaceTypeEnum = WorkspaceTypeEnum.Data

  Property Title As String Implements IInsightWorkspaceViewModel.Title
    Get
      Return m_Title
    End Get
    Set(value As String)
      ' The notification fires only when ChangePropertyValue returns True, so assigning the same
      ' title again raises nothing; the other setters follow the same pattern.
      If ChangePropertyValue(m_Title, value) Then
        RaisePropertyChanged(NameOf(Title))
      End If
    End Set
  End Property

  Property WorkspaceType As WorkspaceTypeEnum Implements IInsightWorkspaceViewModel.WorkspaceType
    Get
      Return m_WorkspaceType
    End Get
    Set(value As WorkspaceTypeEnum)
      If ChangePropertyValue(m_WorkspaceType, value) Then
        RaisePropertyChanged(NameOf(WorkspaceType))
      End If
    End Set
  End Property

End Class

Public Class InsightWorkspaceDataViewModel
  Inherits InsightWorkspaceBaseViewModel

  Private m_SelectedTabIndex As Integer

  Property SelectedTabIndex As Integer
    Get
      Return m_SelectedTabIndex
    End Get
    Set(value As Integer)
      If ChangePropertyValue(m_SelectedTabIndex, value) Then
        RaisePropertyChanged(NameOf(SelectedTabIndex))
        ' Runs only when the index actually changes, so selecting the current tab again does not
        ' refresh the toolbar.
        ParentInsightViewModel.RequestToolbarRefresh()
      End If
    End Set
  End Property

  Property ParentInsightWorkspaceViewModel As InsightWorkspaceDataViewModel


  ReadOnly Property CurrentInsightDocumentViewModel As IInsightDocumentViewModel
    Get
      ' A negative index means no tab is selected. An index at or past Count also returns
      ' nothing.
      If InsightDocumentViewModelList Is Nothing OrElse SelectedTabIndex < 0 OrElse SelectedTabIndex >= InsightDocumentViewModelList.Count Then
        Return Nothing
      Else
        Return InsightDocumentViewModelList(SelectedTabIndex)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Created up front so AddReport and AddPivotGrid can append without a null check. The setter can
  ''' still replace the list or set it to Nothing, which CurrentInsightDocumentViewModel allows for.
  ''' </summary>
  Private m_InsightDocumentViewModelList As New ObservableCollection(Of IInsightDocumentViewModel)
  Property InsightDocumentViewModelList As ObservableCollection(Of IInsightDocumentViewModel)
    Get
      Return m_InsightDocumentViewModelList
    End Get
    Set(value As ObservableCollection(Of IInsightDocumentViewModel))
      If ChangePropertyValue(m_InsightDocumentViewModelList, value) Then
        RaisePropertyChanged(NameOf(InsightDocumentViewModelList))
      End If
    End Set
  End Property

  Private m_Datasource As System.Data.DataSet

  Property Datasource As System.Data.DataSet
    Get
      Return m_Datasource
    End Get
    Set(value As System.Data.DataSet)
      If ChangePropertyValue(m_Datasource, value) Then
        RaisePropertyChanged(NameOf(Datasource))
      End If
    End Set
  End Property

  ReadOnly Property RecordCount As Integer
    Get
      Return 0
    End Get
  End Property

  Private m_Filter As String
  Property Filter As String
    Get
      Return m_Filter
    End Get
    Set(value As String)
      If ChangePropertyValue(m_Filter, value) Then
        RaisePropertyChanged(NameOf(Filter))
      End If
    End Set
  End Property

  Private m_Sort As String
  Property Sort As String
    Get
      Return m_Sort
    End Get
    Set(value As String)
      If ChangePropertyValue(m_Sort, value) Then
        RaisePropertyChanged(NameOf(Sort))
      End If
    End Set
  End Property

  Public Sub New(InsightViewModel As InsightViewModel)
    ParentInsightViewModel = InsightViewModel
  End Sub

  Public Sub New(InsightViewModel As InsightViewModel, Title As String)
    ParentInsightViewModel = InsightViewModel
    Me.Title = Title
  End Sub

  Public Function AddReport(Rep As TortenixReport) As InsightDocumentReportViewModel
    ' Set the workspace name to the report Name
    Me.Title = Rep.ReportDefinitionName
    Me.Datasource = Rep.Datasource

    ' Add Data Grid
    Dim G As New InsightDocumentDataGridViewModel(Me)
    G.SQLText = Rep.SQLCmdText
    G.SQLTextVisible = False
    G.SQLResult = ""
    G.SQLResultVisible = False
    G.DocumentName = "Data"

    ' The data grid is always added before the report editor, so it sits at the lower index.
    InsightDocumentViewModelList.Add(G)

    ' Add Report Editor
    Dim R As New InsightDocumentReportViewModel(Me)
    R.DocumentName = Rep.ReportDefinitionName
    R.OpenDesign(Rep.ReportDefinitionStream)
    InsightDocumentViewModelList.Add(R)

    ' Example: on an empty list the grid lands at 0 and the report at 1, so index 1 is selected
    ' and CurrentInsightDocumentViewModel returns the new report.
    SelectedTabIndex = InsightDocumentViewModelList.Count - 1

    Return R

  End Function

  Public Sub AddPivotGrid()
    ' Add Pivot Grid Control
    Dim P As New InsightDocumentPivotGridViewModel(Me)
    P.DocumentName = "Pivot Grid"
    InsightDocumentViewModelList.Add(P)
    ' Makes the new pivot grid the current document and, when the index moves, triggers the
    ' toolbar refresh through the setter.
    SelectedTabIndex = InsightDocumentViewModelList.Count - 1
  End Sub

End Class

Public Class InsightWorkspaceWelcomeViewModel
  Inherits InsightWorkspaceBaseViewModel

  Public Sub New()
    ' ParentInsightViewModel is left unset here, since this class has no tab selection that would
    ' read it.
    Title = "Welcome"
    WorkspaceType = WorkspaceTypeEnum.Welcome
  End Sub

End Class
