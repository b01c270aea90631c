' Fetches contact lookup data on demand for this activity's contact and optional recipient,
' caching each as a lookup view model and notifying bindings when a fetch succeeds. It also
' handles the close command. Each ensure method fetches only when nothing is cached or the cached
' ID no longer matches the current one.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Models.Enumerations
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

    Public Async Function EnsureContactID_ContactLKLoaded() As Task
        ' Example: a cached lookup with ID 5 while ContactID is now 7 triggers a fresh fetch, and
        ' a matching ID skips the call.
        If Me.m_ContactID_ContactLK Is Nothing OrElse Me.m_ContactID_ContactLK.ID <> Me.ContactID Then
            Dim proxy = New ContactProxy
            Dim reply = Await proxy.ContactLookupItemAsync(Me.ContactID, False)
            If reply.Success Then
                Me.m_ContactID_ContactLK = New LKContactViewModel With {
                    .LKContactModel = reply.Model
                }
                ' The display name is derived from the lookup, so both properties are raised
                ' before LookupPopulated runs.
                Me.RaisePropertyChanged("ContactID_ContactLK")
                Me.RaisePropertyChanged("ContactID_DisplayName")
                Me.LookupPopulated("ContactID_ContactLK")
            Else
                ' On failure the cached lookup stays unchanged, so the next call retries the
                ' fetch.
                BaseViewModel.DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
            End If
        End If

    End Function
    Public Async Function EnsureRecipient_ContactLKLoaded() As Task
        ' When Recipient has no value, nothing is fetched and any cached recipient lookup is kept.
        If Me.Recipient.HasValue AndAlso (Me.m_Recipient_ContactLK Is Nothing OrElse Me.m_Recipient_ContactLK.ID <> Me.Recipient) Then
            Dim proxy = New ContactProxy
            Dim reply = Await proxy.ContactLookupItemAsync(Me.Recipient.Value, False)
            If reply.Success Then
                Me.m_Recipient_ContactLK = New LKContactViewModel With {
                    .LKContactModel = reply.Model
                }
                Me.RaisePropertyChanged("Recipient_ContactLK")
                Me.RaisePropertyChanged("Recipient_DisplayName")
                Me.LookupPopulated("Recipient_ContactLK")
            Else
                BaseViewModel.DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
            End If
        End If

    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim SwitchType As String
        SwitchType = Param

        ' Only "CloseDisplay" acts and returns success; any other parameter returns a failed
        ' reply.
        Select Case SwitchType
            Case "CloseDisplay"
                Me.CloseAction.Invoke()
                Return Await Task.FromResult(New CommandReplyContext(True))
            Case Else
                Return Await Task.FromResult(New CommandReplyContext(False))
        End Select
    End Function
End Class 'ContactActivityItemViewModel 
