' Loads, saves and mirrors one report-pupil record through ReportPupilProxy, and is compiled only
' when none of the MOBILE, WINDOWS_UWP or WPF symbols is defined. GetItemAsync checks whether a
' refresh is needed, loads lookups for a standalone item, fetches the model and wraps it in the
' before and after hooks. SaveDataAsync runs the user-code hook, sends ItemModel to the server,
' runs the after hook and clears Modified. UpdateLKDataAsync then pushes the change to the sync
' store through the same proxy. A failed step returns its reply at once, so later steps run only
' after earlier ones succeed.
#If MOBILE OrElse WINDOWS_UWP OrElse WPF Then
#Else
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' The mask is stored on the instance before the refresh check, so it is kept even when no load
    ''' follows.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim reply As ServerModelReplyContext(Of ReportPupilModel)

        If Await Me.UpdateRequiredAsync() Then

            ' Lookups are loaded only when the item has no parent collection, so an item held
            ' inside a collection skips this step.
            If Me.ParentCollection Is Nothing Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            Me.BeforeGetItem()

            'Get some data
            reply = Await (New ReportPupilProxy(Me.UseMaster)).GetReportPupilModelAsync(ID)

            ' A proxy failure is passed back unchanged, and ItemModel keeps its previous value.
            If Not reply.Success Then Return reply.ToServerReplyContext 'Return the error;

            ' A successful call that returns no model is turned into a failure whose error context
            ' carries the requested ID.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext($"ReportPupil with ID {ID} not found")
                Return reply.ToServerReplyContext
            End If

            ' The model is set before LoadLinkedTablesAsync and AfterGetItemAsync, so both of them
            ' work on the fetched record.
            Me.ItemModel = reply.Model

            Await Me.LoadLinkedTablesAsync()

            Await Me.AfterGetItemAsync()


            'Update sync state
            Me.Modified = False

        Else
            ' When no update is required, a new default reply is returned and the current
            ' ItemModel is left untouched.
            Return New ServerReplyContext()
        End If


        Return reply.ToServerReplyContext

    End Function

    'This function will be used to load linked children in the model
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Returns a new default reply without loading anything.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext

        reply = Await Me.BeforeUpdateUserCodeAsync()
        If Not reply.Success Then Return reply 'Return the error

        'Update the master

        Dim ServerProxy = New ReportPupilProxy(Me.UseMaster)
        reply = Await ServerProxy.UpdateReportPupilModelAsync(Me.ItemModel)

        If Not reply.Success Then Return reply 'Return the error

        reply = Await Me.AfterUpdateUserCodeAsync
        If Not reply.Success Then Return reply

        ' Modified is cleared only after both the server update and the after hook have succeeded.
        Me.Modified = False


        ' The sync step runs after the reply is settled, and its outcome does not change what is
        ' returned.
        Await Me.UpdateLKDataAsync(ServerProxy)

        Return reply


    End Function

    ''' <summary>
    ''' Picks the action from the ItemModel flags. An added or modified record is rebuilt from this
    ''' view model's current properties and sent whole. A deleted record is removed by its
    ''' ReportPupil key. If neither flag is set, nothing is sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportPupilProxy As ReportPupilProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Await ReportPupilProxy.UpdateReportPupilToSyncAsync(True, New ReportPupilModel With {
                                                                    .ReportPupil = Me.ReportPupil,
                                                                    .ReportPeriod = Me.ReportPeriod,
                                                                    .SourceType = Me.SourceType.Value,
                                                                    .SourceID = Me.SourceID,
                                                                    .ReportTeacherComment = Me.ReportTeacherComment,
                                                                    .ReportManagerAnnotation = Me.ReportManagerAnnotation,
                                                                    .ReportManagerComment = Me.ReportManagerComment,
                                                                    .ReportAuthorisedBy = Me.ReportAuthorisedBy,
                                                                    .ReportStatus = Me.ReportStatus,
                                                                    .ReportTeacherID = Me.ReportTeacherID,
                                                                    .NotificationSent = Me.NotificationSent,
                                                                    .TuitionApplicant = Me.TuitionApplicant,
                                                                    .AuditionApplicant = Me.AuditionApplicant,
                                                                    .EventDelegate = Me.EventDelegate,
                                                                    .StudyMember = Me.StudyMember,
                                                                    .GroupMemberID = Me.GroupMemberID
                                                                       })
        ElseIf Me.ItemModel.WasDeleted Then

            ' Only the ReportPupil key is sent for a deletion, with no other field of the record.
            Await ReportPupilProxy.DeleteReportPupilToSyncAsync(True, Me.ReportPupil)
        End If
    End Function

End Class

#End If
