Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel


    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        Dim _Reply As ServerLKModelReplyContext(Of LKContactModel) = Await (New ContactsProxy(UseMaster)).ContactsLookupAsync(Nothing)
        If Not _Reply.Success Then
            DisplayErrorMessage("Error Loading Contacts", _Reply.ErrorContext.ToString, True)
        Else
            ' With no usable navigation, match on the stored ContactID. Otherwise find the
            ' entry with the same ID in ContactLK so the bound item comes from the list. With
            ' no match this becomes Nothing.
            If ContactIDNavigation Is Nothing OrElse ContactIDNavigation.ContactID = 0 Then
                ContactIDNavigation = Me.ContactLK.FirstOrDefault(Function(FindItem As LKContactViewModel) FindItem.LKContactModel.ContactID = ContactID)
            Else
                ContactIDNavigation = Me.ContactLK.FirstOrDefault(Function(FindItem As LKContactViewModel) FindItem.ContactID = ContactIDNavigation.ContactID)
            End If
            RaisePropertyChanged(NameOf(ContactIDNavigation))
        End If
    End Function

    Public Async Function EnsureSignedBy_ContactLKLoadedAsync() As Task
        Dim _Reply As ServerLKModelReplyContext(Of LKContactModel) = Await (New ContactsProxy(UseMaster)).ContactsLookupAsync(Nothing)
        If Not _Reply.Success Then
            DisplayErrorMessage("Error Loading Contacts", _Reply.ErrorContext.ToString, True)
        Else
            ' Same matching rule as for ContactID, using SignedBy.
            If SignedByNavigation Is Nothing OrElse SignedByNavigation.ContactID = 0 Then
                SignedByNavigation = Me.ContactLK.FirstOrDefault(Function(FindItem As LKContactViewModel) FindItem.LKContactModel.ContactID = SignedBy)
            Else
                SignedByNavigation = Me.ContactLK.FirstOrDefault(Function(FindItem As LKContactViewModel) FindItem.ContactID = SignedByNavigation.ContactID)
            End If
            RaisePropertyChanged(NameOf(SignedByNavigation))
        End If
    End Function

End Class
