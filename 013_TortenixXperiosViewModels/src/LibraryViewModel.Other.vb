Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LibraryViewModel
            ' EBook_PDF is the only item type whose resource URL is hidden.
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.EBook_PDF Then
                Return False
            Else
                Return True
            End If

End Class
