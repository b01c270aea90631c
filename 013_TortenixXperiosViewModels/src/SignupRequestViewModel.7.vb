' Saves the signup request held by the view model and loads its two lookup lists. SaveDataAsync
' runs the before-update hook, sends ItemModel through a SignupRequestProxy, then runs the
' after-update hook. It then clears Modified and passes the same proxy to UpdateLKDataAsync to
' mirror the change for sync. Each step runs only if the previous reply reported Success.
' LoadLookupsAsync fills InterestSourceLK and SignupOptionLK once per instance, guarded by
' LookupsLoaded, and raises change notifications so bound lists and display names refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class SignupRequestViewModel

    ''' <summary>
    ''' Completes at once with a new ServerReplyContext; nothing is fetched here.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim LastServerReplyContext As ServerReplyContext

        ' The hook's reply becomes the returned reply, so a failed hook stops the save and its
        ' reply reaches the caller unchanged.
        LastServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If LastServerReplyContext.Success = True Then
            Dim SignupRequestProxy As SignupRequestProxy = New SignupRequestProxy(Me.UseMaster, False)

            LastServerReplyContext = Await SignupRequestProxy.UpdateSignupRequestModelAsync(Me.ItemModel)

            If LastServerReplyContext.Success = True Then
                LastServerReplyContext = Await Me.AfterUpdateUserCodeAsync()

                If LastServerReplyContext.Success = True Then
                    ' Modified is cleared only after both the server update and the after-update
                    ' hook succeed; on any failure it keeps its value, so the item can be saved
                    ' again.
                    Me.Modified = False

                    ' The result of this step is not checked, so SaveDataAsync still returns the
                    ' after-update hook's reply even if the sync update fails.
                    Await Me.UpdateLKDataAsync(SignupRequestProxy)
                End If
            End If
        End If

        Return LastServerReplyContext
    End Function

    Public Async Function UpdateLKDataAsync(SignupRequestProxy As SignupRequestProxy) As Task
        ' Added or modified wins over deleted, and an item flagged as neither is not synced. The
        ' sync model is built from the view model's own properties, not from ItemModel.
        If Me.ItemModel.WasAddedOrModified = True Then
            Dim NewModel As SignupRequestModel = New SignupRequestModel With {
                .SignupRequest = Me.SignupRequest,
                .BusinessName = Me.BusinessName,
                .InterestSource = Me.InterestSource,
                .SignupOption = Me.SignupOption,
                .RequestDate = Me.RequestDate,
                .CustomerID = Me.CustomerID,
                .ContactID = Me.ContactID
            }

            Await SignupRequestProxy.UpdateSignupRequestToSyncAsync(True, NewModel)
        ElseIf Me.ItemModel.WasDeleted = True Then
            ' A deletion passes only the SignupRequest key, not a full model.
            Await SignupRequestProxy.DeleteSignupRequestToSyncAsync(True, Me.SignupRequest)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before any await, so a second call made during loading skips the
            ' fetch. A lookup whose reply fails is not retried later.
            Me.LookupsLoaded = True

            Dim InterestSourceProxy As InterestSourceProxy = New InterestSourceProxy(Me.UseMaster, False)
            ' Because of ConfigureAwait(False), the rest of the method may resume off the caller's
            ' context, so the change notifications below may be raised on another thread.
            Dim InterestSourceServerReplyContext As ServerLKModelListReplyContext(Of LKInterestSourceModel) = Await InterestSourceProxy.InterestSourceLookupAsync("").ConfigureAwait(False)
            Dim InterestSourceVML As List(Of LKInterestSourceViewModel) = New List(Of LKInterestSourceViewModel)
            Dim InterestSourceVM As LKInterestSourceViewModel

            If InterestSourceServerReplyContext.Success Then
                For Each LKInterestSourceModel As LKInterestSourceModel In InterestSourceServerReplyContext.ModelList
                    InterestSourceVM = New LKInterestSourceViewModel() With {
                        .LKInterestSourceModel = LKInterestSourceModel
                    }

                    InterestSourceVML.Add(InterestSourceVM)
                Next

                Me.InterestSourceLK = InterestSourceVML
            Else
                ' On a failed reply an empty list is assigned, so bound controls see no entries
                ' rather than Nothing.
                Me.InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If

            ' Raising both names refreshes the list of choices and the shown name for the current
            ' InterestSource against the new list.
            Me.RaisePropertyChanged("AvailableInterestSourceLK")
            Me.RaisePropertyChanged("InterestSource_DisplayName")

            Dim SignupOptionProxy As SignupOptionProxy = New SignupOptionProxy(Me.UseMaster, False)
            Dim SignupOptionServerReplyContext As ServerLKModelListReplyContext(Of LKSignupOptionModel) = Await SignupOptionProxy.SignupOptionLookupAsync("").ConfigureAwait(False)
            Dim SignupOptionVML As List(Of LKSignupOptionViewModel) = New List(Of LKSignupOptionViewModel)
            Dim SignupOptionVM As LKSignupOptionViewModel

            If SignupOptionServerReplyContext.Success Then
                For Each LKSignupOptionModel As LKSignupOptionModel In SignupOptionServerReplyContext.ModelList
                    SignupOptionVM = New LKSignupOptionViewModel() With {
                        .LKSignupOptionModel = LKSignupOptionModel
                    }

                    SignupOptionVML.Add(SignupOptionVM)
                Next

                Me.SignupOptionLK = SignupOptionVML
            Else
                Me.SignupOptionLK = New List(Of LKSignupOptionViewModel)
            End If

            Me.RaisePropertyChanged("AvailableSignupOptionLK")
            Me.RaisePropertyChanged("SignupOption_DisplayName")
        End If

        ' This runs on every call, whether or not lookups were just loaded, and the function
        ' returns True in every case.
        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function

    Private Async Function OnContactLKLoadedAsync() As Task
        Await Me.EnsureContactID_ContactLKLoadedAsync()
    End Function

End Class
