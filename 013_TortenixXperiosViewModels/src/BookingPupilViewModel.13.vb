' Loads, saves and fills the lookup lists for one booking pupil record through BookingPupilProxy.
' GetItemAsync returns early unless UpdateRequiredAsync allows the load. It loads lookups only
' when there is no parent collection, then fetches the model and runs the linked-table load and
' the after-get hook before clearing Modified. SaveDataAsync places the proxy update between the
' before-update and after-update user-code hooks. LoadLookupsAsync fills the gender and form
' lookup lists once, guarded by LookupsLoaded.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before any await, so the hooks and loads that follow can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' When a parent collection is set, this call skips lookup loading entirely.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim ModelReplyContext = Await New BookingPupilProxy(UseMaster, False).GetBookingPupilModelAsync(ID)

        If ModelReplyContext.Success Then
            ' A successful reply with no model is turned into a not-found failure, so ItemModel
            ' keeps its previous value.
            If ModelReplyContext.Model Is Nothing Then
                ModelReplyContext.ResultInformation = ""
                ModelReplyContext.Success = False
                ModelReplyContext.ErrorContext = New ErrorContext($"BookingPupil with ID {ID} not found", "", "")

                Return ModelReplyContext.ToServerReplyContext()
            Else
                ' Set Item
                ItemModel = ModelReplyContext.Model
            End If

            ' Load linked tables
            Dim replyContext = Await LoadLinkedTablesAsync()
            ' Each later step stops at the first failure, which leaves Modified unchanged.
            If Not replyContext.Success Then Return replyContext

            ' Fire after get item function to allow customization to set initial values
            replyContext = Await AfterGetItemAsync()
            If Not replyContext.Success Then Return replyContext

            Modified = False
        End If

        ' If the proxy call failed, its reply is passed through as is.
        Return ModelReplyContext.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim result = Await BeforeUpdateUserCodeAsync()
        If result.Success Then
            ' The proxy update runs only if the before-update hook succeeded, and whichever step
            ' failed supplies the returned result.
            result = Await New BookingPupilProxy(UseMaster, False).UpdateBookingPupilModelAsync(ItemModel)
            If result.Success Then
                result = Await AfterUpdateUserCodeAsync()
            End If

            If result.Success Then
                Modified = False
            End If
        End If

        Return result

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then

            ' The flag is set before the awaits, so a call that overlaps this load skips the
            ' loading block.
            LookupsLoaded = True


            ' With ConfigureAwait(False), the code after this await, including the
            ' RaisePropertyChanged calls, may run off the calling context.
            Dim ReplyContextGenderLK = Await New GenderProxy(UseMaster, False).GenderLookupAsync("").ConfigureAwait(False)

            Dim GenderLK As New List(Of LKGenderViewModel)
            If ReplyContextGenderLK.Success Then
                For Each LKItemModel As LKGenderModel In ReplyContextGenderLK.ModelList
                    GenderLK.Add(New LKGenderViewModel With {.LKGenderModel = LKItemModel})
                Next
                Me.GenderLK = GenderLK
            Else
                ' A failed lookup leaves an empty list rather than Nothing.
                Me.GenderLK = New List(Of LKGenderViewModel)
            End If

            RaisePropertyChanged("AvailableGenderLK")
            RaisePropertyChanged("Gender_DisplayName")


            Dim ReplyContextTortenixFormLK = Await New TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("").ConfigureAwait(False)

            Dim TortenixFormLK As New List(Of LKTortenixFormViewModel)
            If ReplyContextTortenixFormLK.Success Then
                For Each LKItemModel As LKTortenixFormModel In ReplyContextTortenixFormLK.ModelList
                    TortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LKItemModel})
                Next
                Me.TortenixFormLK = TortenixFormLK
            Else
                Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If

            RaisePropertyChanged("AvailableTortenixFormLK")
            RaisePropertyChanged("MedicalInformationForm_DisplayName")

        End If

        ' The completion hook runs on every call, even when the lookups were already loaded.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function


End Class
