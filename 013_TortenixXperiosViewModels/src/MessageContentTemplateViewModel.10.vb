' Saves an edited message content template through its proxy and then brings the on-screen lookup
' list into line with what was saved. SaveDataAsync runs the before-process hook and, if the item
' model has a pending add, change or delete, runs the before-update hook, sends the model through
' the proxy and runs the after-update hook. It then calls UpdateLKDataAsync, accepts the model's
' changes and finally runs the after-process hook. UpdateLKDataAsync reads the model's added,
' modified and deleted state, so it is called before AcceptAllChanges.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Class MessageContentTemplateViewModel

#Region "Methods"

    ''' <summary>
    ''' No linked tables are loaded here, so a new reply context is returned at once, wrapped
    ''' through Task.FromResult.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext = Await Task.FromResult(New ServerReplyContext)

        Return SRC

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim SRC As ServerReplyContext

        Dim MessageContentTemplateProxy As MessageContentTemplateProxy

        ' The whole save depends on this hook's reply; when it fails, that reply is returned and
        ' nothing is sent.
        SRC = Await Me.BeforeUpdateProcessUserCodeAsync()

        If SRC.Success Then

            MessageContentTemplateProxy = New MessageContentTemplateProxy(Me.UseMaster, False)

            ' A model with no pending add, change or delete skips the proxy entirely and goes on
            ' to the after-process hook with the reply from the before-process hook.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then

                SRC = Await Me.BeforeUpdateUserCodeAsync

                ' The stage counter rises before the proxy call and the progress counter after it,
                ' whatever the call returns.
                Me.UpdateStages += 1

                SRC = Await MessageContentTemplateProxy.UpdateMessageContentTemplateModelAsync(Me.ItemModel)

                Me.UpdateProgress += 1

                If SRC.Success Then

                    SRC = Await Me.AfterUpdateUserCodeAsync

                    If SRC.Success Then

                        Me.Modified = False

                        Dim VMLK As LKMessageContentTemplateViewModelCollection = Nothing

                        ' The shared lookup collection is used only when it holds this template
                        ' type. Otherwise VMLK stays Nothing, and UpdateLKDataAsync makes its sync
                        ' calls but leaves every list alone.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKMessageContentTemplateViewModelCollection Then

                            VMLK = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        End If

                        Await Me.UpdateLKDataAsync(MessageContentTemplateProxy, VMLK)

                        If VMLK IsNot Nothing Then VMLK.RefreshLookupList()

                        Me.RaisePropertyChanged("LKViewModel")

                        ' This runs after UpdateLKDataAsync, which still needs the model's added,
                        ' modified or deleted state.
                        Me.ItemModel.AcceptAllChanges()

                    End If

                End If

            End If

            ' This is also reached when nothing was pending. After a failed update or hook, the
            ' after-process hook is skipped and the failing reply is returned.
            If SRC.Success Then

                SRC = Await Me.AfterUpdateProcessUserCodeAsync()

            End If

        End If

        Return SRC

    End Function

    Public Async Function UpdateLKDataAsync(MessageContentTemplateProxy As MessageContentTemplateProxy, LKMessageContentTemplateViewModelCollection As LKMessageContentTemplateViewModelCollection) As Task

        ' Added or modified records are copied field by field into a new model and sent to sync.
        ' Deleted records take the ElseIf branch, and any other state does nothing.
        If Me.ItemModel.WasAddedOrModified() Then

            Dim MessageContentTemplateModel As New MessageContentTemplateModel With {.MessageContentTemplateID = Me.MessageContentTemplateID,
                                                                                         .MessageContentTemplateDsc = Me.MessageContentTemplateDsc,
                                                                                         .MessageContentTemplateFullDsc = Me.MessageContentTemplateFullDsc,
                                                                                         .Share = Me.Share,
                                                                                         .OverrideType = Me.OverrideType,
                                                                                         .MessageContentCategory = Me.MessageContentCategory,
                                                                                         .MessageContentType = Me.MessageContentType,
                                                                                         .ServiceType = Me.ServiceType,
                                                                                         .MessageContentTemplate = Me.MessageContentTemplate,
                                                                                         .SubstitutionTags = Me.SubstitutionTags,
                                                                                         .SubstitutionValues = Me.SubstitutionValues,
                                                                                         .Archive = Me.Archive
                                                                                         }

            Dim SRC As ServerReplyContext = Await MessageContentTemplateProxy.UpdateMessageContentTemplateToSyncAsync(True, MessageContentTemplateModel)

            ' With no lookup collection given, the sync call is the only work done for an add or
            ' change.
            If LKMessageContentTemplateViewModelCollection Is Nothing Then Return


            ' The lookup row is fetched again by ID so the list shows what the server returns. A
            ' failed reply or an empty model leaves the list unchanged.
            Dim SRLKLC As ServerLKModelReplyContext(Of LKMessageContentTemplateModel) = Await MessageContentTemplateProxy.MessageContentTemplateLookupItemAsync(Me.MessageContentTemplateID)

            If Not SRLKLC.Success Then Return
            If SRLKLC.Model Is Nothing Then Return

            Dim LKMessageContentTemplateModel As LKMessageContentTemplateModel = SRLKLC.Model

            ' A new record is appended to the list and made current. An existing record has its
            ' lookup model replaced in place.
            If Me.ItemModel.WasAdded() Then

                'Add new LK to collection
                If LKMessageContentTemplateViewModelCollection.VMLK Is Nothing Then Return

                Dim LKMessageContentTemplateViewModel As New LKMessageContentTemplateViewModel With {.LKMessageContentTemplateModel = LKMessageContentTemplateModel}

                LKMessageContentTemplateViewModelCollection.VMLK.Add(LKMessageContentTemplateViewModel)

                Await LKMessageContentTemplateViewModelCollection.SetCurrentLKViewModelAsync(LKMessageContentTemplateViewModel)

            Else

                'Modify LK in collection
                If LKMessageContentTemplateViewModelCollection Is Nothing Then Return
                If LKMessageContentTemplateViewModelCollection.VMLK Is Nothing Then Return

                ' Entries are matched on ID, and only the first match is updated. If no entry
                ' matches, the method returns without changing anything.
                Dim LKMessageContentTemplateViewModelToUpdate As LKMessageContentTemplateViewModel = LKMessageContentTemplateViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.MessageContentTemplateID).FirstOrDefault

                If LKMessageContentTemplateViewModelToUpdate Is Nothing Then Return

                LKMessageContentTemplateViewModelToUpdate.LKMessageContentTemplateModel = LKMessageContentTemplateModel

            End If

        ElseIf Me.ItemModel.WasDeleted Then

            'Remove LK From the ViewModels 
            Dim LKMessageContentTemplateViewModelToDelete As LKMessageContentTemplateViewModel = Nothing

            ' With a collection given, the matching entry is removed. If the filtered list then
            ' holds no entries, the current item is cleared; otherwise the selection is set with
            ' -1.
            If LKMessageContentTemplateViewModelCollection IsNot Nothing Then

                LKMessageContentTemplateViewModelToDelete = LKMessageContentTemplateViewModelCollection.VMLK.Where(Function(Item) Item.ID = Me.MessageContentTemplateID).FirstOrDefault

                Dim LKMessageContentTemplateModel As LKMessageContentTemplateModel = LKMessageContentTemplateViewModelToDelete.LKMessageContentTemplateModel

                LKMessageContentTemplateViewModelCollection.VMLK.Remove(LKMessageContentTemplateViewModelToDelete)

                If LKMessageContentTemplateViewModelCollection.VMFilteredLK.Count = 0 Then

                    Await LKMessageContentTemplateViewModelCollection.SetCurrentLKViewModelAsync(Nothing)

                Else

                    Await LKMessageContentTemplateViewModelCollection.SetSelectedAsync(-1)

                End If

            End If

            ' The delete sync runs after the list update, whether or not a lookup collection was
            ' given.
            Await MessageContentTemplateProxy.DeleteMessageContentTemplateToSyncAsync(True, Me.MessageContentTemplateID)

        End If

    End Function

#End Region

End Class
