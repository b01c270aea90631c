Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' The list that ZendevioGroupViewModel rows belong to (their ParentCollection); the rows add
''' themselves to its VmList and mark it Modified.
''' </summary>
Public Class ZendevioGroupViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioGroupViewModel)

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

End Class
