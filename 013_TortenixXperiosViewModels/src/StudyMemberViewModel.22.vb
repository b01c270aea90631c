' Loads one study member record from the server into this view model through StudyMemberProxy, and
' saves it back followed by a sync call. The GetItemAsync overloads all end in the Guid overload,
' which runs its steps in a fixed order: lookups, BeforeGetItem, fetch, linked tables,
' AfterGetItemAsync, then clearing Modified. UpdateAsync chains user hooks around the proxy update
' and hands the same proxy to UpdateLKDataAsync.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Fetches only when no model is loaded yet, using dependants mask 0; otherwise returns a new
    ''' reply without calling the server.
    ''' </summary>
    Public Overloads Async Function GetItemAsync() As Task(Of ServerReplyContext)
        Dim retVal As ServerReplyContext

        If Me.ItemModel Is Nothing Then
            retVal = Await Me.GetItemAsync(0)
        Else
            retVal = New ServerReplyContext()
        End If

        Return retVal

    End Function


    Public Overrides Async Function GetItemAsync(Optional DependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.StudyMember, DependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(StudyMember As Guid, Optional DependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim StudyMemberReply As ServerModelReplyContext(Of StudyMemberModel)

        ' The mask is stored before UpdateRequiredAsync and the load steps run, so they see the
        ' requested value.
        Me.IncludeDependantsMask = DependantsMask
        If Await Me.UpdateRequiredAsync() = True Then
            ' Lookups are loaded only when the item stands alone, not when it sits in a parent
            ' collection.
            If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

            Me.BeforeGetItem()

            StudyMemberReply = Await New StudyMemberProxy(Me.UseMaster, False).GetStudyMemberModelAsync(StudyMember)
            If StudyMemberReply.Success = True Then
                ' A successful reply without a model becomes a not-found failure and returns
                ' before ItemModel is replaced, so the previous model stays.
                If StudyMemberReply.Model Is Nothing Then
                    StudyMemberReply.ResultInformation = ""
                    StudyMemberReply.Success = False
                    StudyMemberReply.ErrorContext = New ErrorContext($"StudyMember with ID {StudyMember} not found", "", "")

                    Return StudyMemberReply.ToServerReplyContext()
                Else
                    Me.ItemModel = StudyMemberReply.Model
                End If

                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync()

                ' Cleared after linked tables and the after-hook run, so changes made while
                ' loading don't leave the item marked as modified.
                MyBase.Modified = False
            End If

            ' On a failed fetch, ItemModel is left unchanged and the server's reply is passed back
            ' as it is.
            Return StudyMemberReply.ToServerReplyContext()
        Else
            Return New ServerReplyContext()
        End If
    End Function


    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext
        Dim Proxy As StudyMemberProxy

        Result = Await Me.BeforeUpdateUserCodeAsync()
        ' Each stage runs only if the one before it succeeded, and the first failing result is the
        ' one returned.
        If Result.Success = True Then

            Proxy = New StudyMemberProxy(Me.UseMaster, False)
            Result = Await Proxy.UpdateStudyMemberModelAsync(Me.ItemModel)
            If Result.Success = True Then

                Result = Await Me.AfterUpdateUserCodeAsync()
                If Result.Success = True Then
                    MyBase.Modified = False

                    ' The sync runs only after every stage succeeded, and its outcome does not
                    ' change Result.
                    Await Me.UpdateLKDataAsync(Proxy)
                End If

            End If
        End If

        Return Result
    End Function

    Protected Async Function UpdateLKDataAsync(Proxy As StudyMemberProxy) As Task
        ' Added or modified items send a copy built from the view model's properties, deleted
        ' items send only the key, and any other state sends nothing.
        If Me.ItemModel.WasAddedOrModified() = True Then
            Dim model As StudyMemberModel = New StudyMemberModel() With {.StudyMember = Me.StudyMember, .Study = Me.Study, .PupilID = Me.PupilID, .Debtor = Me.Debtor, .ApplicationRef = Me.ApplicationRef, .Status = Me.Status, .AuditionApplicant = Me.AuditionApplicant, .Notes = Me.Notes, .LeaveRequestDate = Me.LeaveRequestDate, .LeaveRequestInfo = Me.LeaveRequestInfo, .LeaveReason = Me.LeaveReason, .LeaveReasonInfo = Me.LeaveReasonInfo, .FinishDate = Me.FinishDate, .InvoiceTransID = Me.InvoiceTransID, .VATCode = Me.VATCode, .VATRate = Me.VATRate, .OfferDate = Me.OfferDate, .InviteDate = Me.InviteDate, .AcceptDate = Me.AcceptDate, .OfferInfo = Me.OfferInfo, .ChangeRequestDate = Me.ChangeRequestDate, .ChangeRequestInfo = Me.ChangeRequestInfo, .PreviousStudyMember = Me.PreviousStudyMember, .Tags = Me.Tags}

            Await Proxy.UpdateStudyMemberToSyncAsync(True, model)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await Proxy.DeleteStudyMemberToSyncAsync(True, Me.StudyMember)
        End If
    End Function




End Class
