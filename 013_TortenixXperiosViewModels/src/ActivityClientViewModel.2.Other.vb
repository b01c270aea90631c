Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports Azure.Storage.Blobs
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDK.Enums

Partial Public Class PupilActivityViewModelCollection
    Private Async Function StudyMemberEditAsync(StudyMemberViewModel As StudyMemberViewModel) As Task(Of ServerReplyContext)

        ' The edit panel opens only when the study items load; on failure the reply is returned
        ' and nothing is shown.
        Dim objLoadReply = Await StudyMemberViewModel.LoadStudyItemsAsync

        If objLoadReply.Success Then

            Dim objVMClone As New StudyMemberEditViewModel(RootViewModel, ParentViewModel, StudyMemberViewModel)
            Dim objViewLoader = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)

            Dim objFlyinView = objViewLoader.GetDialogView("ucStudyMemberEdit", objVMClone)

            Dim objFlyin = New DisplayPanelViewModel With {
                .View = objFlyinView,
                .ViewModel = objVMClone
            }
            ' The close and save hooks are set before the panel is shown, so its buttons call back
            ' into this list.
            objVMClone.CloseAction = AddressOf CloseFlyinEdit
            objVMClone.SaveAction = AddressOf SaveFlyinEdit


            DisplayContainerViewModel.FlyinPanel = objFlyin
            DisplayContainerViewModel.FlyinPanelShow = True

            ' The toolbar is refreshed after the panel is shown so it reflects the edit view
            ' model.
            objVMClone.ToolbarCoordinator.RefreshToolbarInline()

        End If

        Return objLoadReply
    End Function
    Private Async Function PublishStudyAsync() As Task(Of ServerReplyContext)

        'Make sure details are loaded for each member

        Dim pobjNewPupilList As New List(Of StudyMemberViewModel)

        Using pobjWaitScreen As New UnitOfScreenUpdate(RootViewModel,
                                                       "Publish Study",
                                                       SelectedViewModelList.Count(),
                                                       50)

            For Each objMemberViewModel As StudyMemberViewModel In SelectedViewModelList


                If objMemberViewModel.ItemModel Is Nothing Then
                    'Update operations wholly populate any items with missing detail.
                    'This happens when a viewmodel is added to the list, since we know the ID at that point but not much more
                    Dim objMemberReplyContext = Await objMemberViewModel.EnsurePupilActivityItemLoadedAsync

                    ' Stopping on the first failed load leaves earlier members already set to "O"
                    ' with an offer date, but no e-mails are sent and Modified is not set.
                    If Not objMemberReplyContext.Success Then
                        pobjWaitScreen.AbortScreenUpdate()
                        BaseViewModel.DisplayErrorMessage("Get Study Member", objMemberReplyContext.ErrorContext, True, Nothing)
                        Return objMemberReplyContext
                    End If

                End If

                ' This is set only in memory; OfferDate uses local time, not UTC.
                objMemberViewModel.Status = "O"
                objMemberViewModel.OfferDate = Date.Now
                pobjNewPupilList.Add(objMemberViewModel)

                ' The status display properties are raised by hand so bound views redraw them
                ' after Status changes.
                objMemberViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.StatusDsc))
                objMemberViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.StatusIcon))
                objMemberViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.StatusIconColor))
                objMemberViewModel.RaisePropertyChanged(NameOf(StudyMemberViewModel.Status_Formatted))

                pobjWaitScreen.IncrementProgress(1)

            Next

        End Using

        ' E-mails go out in one batch after the wait screen is closed, and only when every
        ' selected member loaded.
        Await PublishStudyMemberOfferEmailAsync(pobjNewPupilList)

        ' This marks the changed statuses as unsaved on the root.
        RootViewModel.Modified = True

        ' This keeps the current record selected rather than moving to a new one.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ExistingRecord)

        Return New ServerReplyContext()

    End Function
    Public Async Function LoadAvailableTransferStudiesAsync() As Task

        Dim pobjActivityReply = Await Me.LoadActivitiesAsync(" AuditionDate>=GETUTCDATE() and AuditionDate<=Getdate()")

        ' The flag depends on the collection being non-empty, not on the load reply.
        ClientHasTransfer = Not AvailableTransferStudyViewModelCollection.IsNullorEmpty

    End Function

    Public Async Function LoadAvailableTransferGroupsAsync() As Task

        ' Groups load only once; later calls reuse the collection even if the first load failed,
        ' and drag is enabled either way.
        If LKGroupViewModelCollection Is Nothing Then
            LKGroupViewModelCollection = New LKGroupViewModelCollection() With {
                .ShowAdditionalFilterArea = False
            }

            ' Only non-archived groups are offered.
            Dim pobjLoadReply = Await LKGroupViewModelCollection.LoadLookupItemsAsync("tblGroup.Archive=0")

            If Not pobjLoadReply.Success Then
                BaseViewModel.DisplayErrorMessage("Get Transfer Groups", pobjLoadReply.ErrorContext, True, Nothing)
            Else
                LKGroupViewModelCollection.RaisePropertyChanged(NameOf(LKGroupViewModelCollection.vmFilteredLK))
            End If

            AllowDrag = True

        End If

    End Function

    ''' <summary>
    ''' Specifically for adding all members of an audition
    ''' </summary>
    Private Async Function AddAuditionApplicantToGroupAsync(LKGroupViewModel As LKGroupViewModel) As Task(Of ServerReplyContext)

        'Add the pupil membership to the new group

        For Each objActivity As ActivityClientViewModel In SelectedViewModelList
            ' The first failed member load stops the run; items already added to the group stay
            ' added.
            Dim objMemberReply = Await objActivity.LoadMembersAsync()

            If Not objMemberReply.Success Then Return objMemberReply


            For Each objMember As StudyMemberViewModel In objActivity.SelectedViewModelList


                For Each objItem As StudyItemViewModel In objMember.SelectedViewModelList

                    Dim objLKCategory As LKGroupViewModel = objItem.RootLK

                    ' Items whose root group differs from the target are skipped without any
                    ' message.
                    If objLKCategory IsNot Nothing AndAlso objLKCategory.LKGroupID = LKGroupViewModel.LKGroupID Then
                        'Good, this is what we expect

                        Dim pobjAddReply = Me.DragDrop.AddToGroup(objItem, LKGroupViewModel, BaseEnums.DropTargetListEnum.UserGroup, vbYes)

                        If Not pobjAddReply.Success Then Return pobjAddReply
                    End If

                Next


            Next

        Next

    End Function

    Private Async Function AddAuditionApplicantItemsToStudyAsync(LKStudyViewModel As LKStudyViewModel) As Task(Of ServerReplyContext)

        Dim objChildActivities = Await LoadActivitiesAsync()


        For Each objActivity As ActivityClientViewModel In SelectedViewModelList
            Dim objMemberReply = Await objActivity.LoadMembersAsync()

            If Not objMemberReply.Success Then Return objMemberReply


            For Each objMember As StudyMemberViewModel In objActivity.SelectedViewModelList


                For Each objItem As StudyItemViewModel In objMember.SelectedViewModelList

                    Dim objShouldBeStudy As LKStudyViewModel = objItem.RootLKstudy

                    ' Items whose root study differs from the target are skipped without any
                    ' message.
                    If objShouldBeStudy IsNot Nothing AndAlso objShouldBeStudy.LKStudyID = LKStudyViewModel.LKStudyID Then
                        'Good, this is what we expect

                        Dim pobjAddReply = Me.DragDrop.AddToStudy(objItem, LKStudyViewModel, BaseEnums.DropTargetListEnum.Study, vbYes)

                        If Not pobjAddReply.Success Then Return pobjAddReply
                    End If

                Next


            Next

            ' Saves run per selected activity, so a failure on a later activity leaves earlier
            ' ones saved.
            Await objMemberReply.SaveAllRecordsAsync
            Await objChildActivities.SaveAllRecordsAsync()


        Next

    End Function

    Public Async Function HireLookupAwaitingProvidedAsync(ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum) As Task(Of ServerReplyContext)

        Dim pobjProxyReply = Await New HireProxy().HireLookupAwaitingProvidedAsync(ServiceTypeCategory)

        ' The list is replaced before the reply is checked, so a failed lookup leaves an empty
        ' grid rather than the previous items.
        VmList = New NotifyingList(Of IPupilActivityViewModel)

        If pobjProxyReply.Success Then

            For Each objAppModel In pobjProxyReply.ModelList


                Dim pobjAppVM As New HireViewModel(Rootviewmodel:=Me,
                                               ReferenceRecord:=True,
                                               ServiceTypeModel:=Nothing,
                                                PupilModel:=Nothing) With {
                                                                     .LKViewModel = New LKHireViewModel With
                                                                                    {
                                                                                        .LKHireModel = objAppModel
                                                                                    },
                                                                        .IsAwaitingProvide = True
                                                                     }

                ' Assignments are loaded one hire at a time, each awaited before the next item is
                ' built.
                Await Me.LoadAssignmentsAsync(pobjAppVM.HireID)

            Next

        End If

        ' This runs on success and failure alike, so callers must check the returned reply to tell
        ' an empty result from an error.
        RefreshCollectionList()
        ShowLoadingProgress = False
        ShowActivityGrid = True

        Return pobjProxyReply
    End Function

End Class
