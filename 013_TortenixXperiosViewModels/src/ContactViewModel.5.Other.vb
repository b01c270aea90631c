Imports Tortenix.Xperios.Collections
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Services

Partial Public Class ContactViewModel
        ' The population only starts when the association collection already exists; otherwise
        ' entering edit mode skips it.
        If value = ContactDisplayModeEnum.EditMode AndAlso ContactAssociationViewModelCollection IsNot Nothing Then
          ' Association lists are filled on a background task that is not awaited. The setter
          ' returns before they are populated, and errors from the task are not observed here.
          ' Leaving edit mode does not trigger it.
          Task.Run(Async Function() Await ContactAssociationViewModelCollection.PopulateContactAssociationViewModelCollectionLists(-1))
        End If

End Class
