Imports System.Data.SqlTypes
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' Lines of another version moved out of ActivityPlanViewModel.27.vb (out of the build, see the vbproj)
Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' Unlike the pick lists, this has no Nothing guard and refetches on every call, so the contact
    ''' follows the current ActivityPlanModel.VenueID.
    ''' </summary>
    Public Async Function EnsureVenueID_ContactLKLoadedAsync() As Task
        Dim Reply As ServerLKModelReplyContext(Of LKContactModel) = Await New ContactProxy(Me.UseMaster).ContactLookupAsync_VenueID(Me.ActivityPlanModel.VenueID)
        ' On failure the previous contact entry is left in place, so the list may still hold the
        ' contact for an earlier VenueID.
        If (Reply.Success = False) Then
            DisplayErrorMessage("Error Reloading VenueID_Contact Lookup", Reply.ErrorContext.ToString)
            Exit Function
        Else

            ' The same list instance is kept and cleared rather than replaced. Afterwards it holds
            ' exactly one entry.
            If Me.VenueID_ContactLK Is Nothing Then Me.VenueID_ContactLK = New List(Of LKContactViewModel)
            Me.VenueID_ContactLK.Clear()

            Me.VenueID_ContactLK.Add(New LKContactViewModel() With {.LKContactModel = Reply.Model})

            ' Both names are raised so that bindings on either property reread the new contact.
            Me.RaisePropertyChanged("VenueID_ContactLK")
            Me.RaisePropertyChanged("VenueID_ContactLK_Items")
        End If
    End Function

End Class
