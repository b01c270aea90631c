' Passes the parent collection's updateable and container view models through to this item, and
' returns Nothing for both whenever ParentCollection is Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class Diary_SelectByVenueAndDateViewModel

  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

End Class
