Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' Lines of another version moved out of PupilViewModel.21.vb (out of the build, see the vbproj)
Partial Public Class PupilViewModel

    Public Async Function EnsureContact1ID_ContactLKLoadedAsync() As Task

        ' Looks up only the single contact in Model.Contact1ID.
        Dim serverReply =
            Await LKContactViewModelCollection.LoadLKModelAsync(
            New List(Of Guid)({CType(Model.Contact1ID, Guid)}), "")

        ' On a server error, Contact1ID_ContactLK keeps its previous value.
        If serverReply.IsServerError Then

        Else
            Contact1ID_ContactLK = serverReply.Result.ResultListModel.First
            RaisePropertyChanged("Contact1ID_ContactLK")
        End If

    End Function

End Class
