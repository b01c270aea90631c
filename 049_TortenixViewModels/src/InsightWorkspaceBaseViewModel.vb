' Holds the state that workspace view models share through IInsightWorkspaceViewModel: a title, a
' workspace type and a link to the owning insight view model. The Title and WorkspaceType setters
' notify bindings by property name. Derived constructors run after this one, so they can overwrite
' the defaults set here.
Option Strict On
Option Explicit On
Option Infer Off

Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Models.TortenixModelEnumerations
Imports Tortenix.Core.ViewModels


''' <summary>
''' The base workspace inherited by all workspace view models
''' </summary>
Public Class InsightWorkspaceBaseViewModel
    Inherits BaseViewModel
    Implements IInsightWorkspaceViewModel

#Region "Constructors"

    Public Sub New()

        ' Writing the backing field directly sets the Data default without raising a change
        ' notification. A subclass can replace it through the WorkspaceType setter, as the welcome
        ' view model does.
        m_WorkspaceType = WorkspaceTypeEnum.Data

    End Sub
#End Region

#Region "Properties"

    Protected Friend Property vmInsight As Tortenix.ViewModels.InsightViewModel Implements IInsightWorkspaceViewModel.vmInsight

    Private m_Title As String
    Public Property Title As String Implements IInsightWorkspaceViewModel.Title
        Get
            Return m_Title
        End Get
        Set(value As String)
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so bindings
            ' hear about the new title only in that case.
            If ChangePropertyValue(m_Title, value) Then
                RaisePropertyChanged("Title")
            End If
        End Set
    End Property

    Private m_WorkspaceType As WorkspaceTypeEnum
    Public Property WorkspaceType As WorkspaceTypeEnum Implements IInsightWorkspaceViewModel.WorkspaceType
        Get
            Return m_WorkspaceType
        End Get
        Set(value As WorkspaceTypeEnum)
            If ChangePropertyValue(m_WorkspaceType, value) Then
                RaisePropertyChanged("WorkspaceType")
            End If
        End Set
    End Property

#End Region

End Class
