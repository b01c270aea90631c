' Saves a consultation event booking through its data proxy. The database update sits between a
' before-update and an after-update user-code hook, and the change is then mirrored into the local
' lookup sync list. Each step runs only if the previous reply succeeded, and the caller gets the
' last reply reached. Lookup loading fills the consultation event session list once per view
' model, then continues with the remaining lookups. The linked-table loaders return a fresh reply
' context without doing any work.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventBookingViewModel

#Region "Linked Table View Models"

#Region "Linked Tasks - Loading Collections For Selected Parent Row"

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#End Region

    ' Start of CREATE / MODIFY pages (UC = User Code)

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The before-update hook can veto the save: if its reply fails, no database call is made
        ' and that reply is returned.
        Dim reply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync

        If reply.Success Then

            ' update data to database
            Dim ConsultationEventBookingProxy As New ConsultationEventBookingProxy(UseMaster, False)

            ' The proxy's reply replaces the hook's reply, so a failed update is what the caller
            ' sees.
            reply = Await ConsultationEventBookingProxy.UpdateConsultationEventBookingModelAsync(Me.ItemModel)

            If reply.Success Then

                reply = Await Me.AfterUpdateUserCodeAsync

                If reply.Success Then

                    ' Modified is cleared only after the update and both hooks succeed, so any
                    ' failure leaves it set.
                    Me.Modified = False

                    ' The same proxy instance is reused for the sync list, and the outcome of that
                    ' call does not change the returned reply.
                    Await Me.UpdateLKDataAsync(ConsultationEventBookingProxy)

                End If
            End If

        End If

        Return reply

    End Function

    Public Async Function UpdateLKDataAsync(ConsultationEventBookingProxy As ConsultationEventBookingProxy) As Task

        ' Save Data To The LK List

        If Me.ItemModel.WasAddedOrModified Then

            ' Builds a separate model from the view model's current property values instead of
            ' passing ItemModel itself.
            Dim ConsultationEventBooking As New ConsultationEventBookingModel With {
                .ConsultationEventBooking = Me.ConsultationEventBooking,
                .ConsultationEventSession = Me.ConsultationEventSession,
                .ContactID = Me.ContactID,
                .TuitionApplicant = Me.TuitionApplicant,
                .SessionNo = Me.SessionNo,
                .DateBooked = Me.DateBooked,
                .Notes = Me.Notes,
                .ContactJoined = Me.ContactJoined,
                .TeacherPresentAtStart = Me.TeacherPresentAtStart,
                .Rating = Me.Rating,
                .Comment = Me.Comment,
                .NotificationSent = Me.NotificationSent,
                .ReminderSent = Me.ReminderSent
             }

            Await ConsultationEventBookingProxy.UpdateConsultationEventBookingToSyncAsync(True, ConsultationEventBooking)

        ElseIf Me.ItemModel.WasDeleted Then

            Await ConsultationEventBookingProxy.DeleteConsultationEventBookingToSyncAsync(True, Me.ConsultationEventBooking)

        End If

    End Function

    ' Start of Lookup Loading

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then

            ' The flag is set before the lookup call, so a failed lookup leaves an empty list that
            ' is not reloaded on later calls.
            Me.LookupsLoaded = True

            ' Start of Table Lookups

            ' LK Table - Consultation Event Session
            Dim ConsultationEventSessionReply As ServerLKModelListReplyContext(Of LKConsultationEventSessionModel) = _
                            Await New ConsultationEventSessionProxy(UseMaster, False).ConsultationEventSessionLookupAsync("").ConfigureAwait(False)

            Dim ConsultationEventSessionList As New List(Of LKConsultationEventSessionViewModel)

            If ConsultationEventSessionReply.Success Then

                For Each model In ConsultationEventSessionReply.ModelList

                    ConsultationEventSessionList.Add(New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = model})

                Next

                Me.ConsultationEventSessionLK = ConsultationEventSessionList

            Else

                ' On failure the list becomes an empty list rather than Nothing, so bindings still
                ' get a collection.
                Me.ConsultationEventSessionLK = New List(Of LKConsultationEventSessionViewModel)

            End If

            ' Notifies bindings of the new list and of the display name that is read from it.
            Me.RaisePropertyChanged("AvailableConsultationEventSessionLK")
            Me.RaisePropertyChanged("ConsultationEventSession_DisplayName")

        End If

        ' Continue loading any enums that have been created

        Await LoadLookupsCompletedAsync()

        ' Returns True on every path that completes, whether or not the session lookup succeeded.
        Return True

    End Function

    Private Async Function EnsureContactLookupLoadedAsync() As Task
        Await Me.EnsureContactID_ContactLKLoadedAsync()
    End Function

End Class
