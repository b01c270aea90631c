Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class ContactViewModel
                  LKContactViewModelCollection.SelectedAction = AddressOf SelectedLKAction
                  LKContactViewModelCollection.SelectedAction = AddressOf SelectedLKAction
                Await ContactAssociationViewModelCollection.AddAssociationAsync(ContactAssociationViewModel)

End Class
