Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKContactActivityAttachmentViewModelCollection
        Dim Reply As ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel) =
                Await New ContactActivityAttachmentProxy().ContactActivityAttachmentLookupAsync(Predicate)

        If Not Reply.Success Then
            ' A failed lookup still leaves an empty list rather than Nothing, so the getter
            ' does not start another load.
            VMLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
            For Each Srv As LKContactActivityAttachmentModel In Reply.ModelList
                VMLK.Add(New LKContactActivityAttachmentViewModel With {
                         .LKContactActivityAttachmentModel = Srv,
                         .ParentCollection = Me
                        })
            Next
        End If


End Class
