' Exposes this list item's parent updateable and container view models by forwarding to its
' ParentCollection, so both properties return Nothing until the item has a collection.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Diary_SelectRegister_TuitionApplicantViewModel
       Inherits ListItemBaseViewModel


       Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
              Get
                     ' Evaluated on every read with no caching, so the result always reflects the
                     ' ParentCollection assigned at that moment.
                     If Me.ParentCollection Is Nothing Then
                            Return Nothing
                     Else
                            Return Me.ParentCollection.ParentUpdateableViewModel
                     End If
              End Get
       End Property


       Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
              Get
                     If Me.ParentCollection Is Nothing Then
                            Return Nothing
                     Else
                            Return Me.ParentCollection.ParentContainerViewModel
                     End If
              End Get
       End Property

End Class
