' Collection side of the prospectus item list: keeps the owning container and offers lookup lists
' with archived entries filtered out.
Imports Tortenix.Core
Imports Tortenix.Core.ServerProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ProspectusItemViewModelCollection


#Region "Constructor"



    ''' <summary>
    ''' The container is stored once here and handed on to each item through its
    ''' ParentContainerViewModel property.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Lookups"

#End Region


#Region "LookupLists"

    Public Overloads ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            ' Each Available property keeps only entries whose Archive flag is False and copies
            ' them into a new List, so callers can change the result without touching the source.
            ' The source list has to be loaded before these are read.
            Dim a = TortenixFormLK.Where(Function(x) x.Archive = False)
            If a IsNot Nothing Then
                Return a.ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property AvailableProspectusLK() As List(Of LKProspectusViewModel)
        Get
            Dim a = ProspectusLK.Where(Function(x) x.Archive = False)
            If a IsNot Nothing Then
                Return a.ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
        Get
            Dim a = TeacherLK.Where(Function(x) x.Archive = False)
            If a IsNot Nothing Then
                Return a.ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

End Class
