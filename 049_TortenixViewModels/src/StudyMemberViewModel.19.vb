' Lazily loads the data a study member view model needs, and saves it from a task panel. Item, web
' link and service type data are each fetched once and cached in properties. They are reloaded
' only when absent, or, for items, when a reload is forced. Failures are reported through
' DisplayErrorMessage, and the reply is returned to the caller. After an update, the parent
' collection refreshes its members only if the item collection has been loaded.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core.Models
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels.StaffPickerViewModel
Imports Tortenix.DataProxy.Financial
Imports Tortenix.Models.Financial

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    Public Enum UseAsEnum
        StudyMemberEntry = 0
        StudyMemberChangeRequestAuthorise = 1
        StudyMemberViaPupil = 2
    End Enum
    Public Enum vmStudyMemberListLookupEnum
        ContactTag = 0
    End Enum

    Public Async Function LoadStudyMemberItemsAsync(Optional ForceLoad As Boolean = False) As Task(Of ServerReplyContext)
        ' Setting ForceLoad rebuilds the collection from scratch and discards any loaded items;
        ' otherwise an existing collection skips straight to a fresh reply.
        If StudyMemberItemViewModelCollection Is Nothing Or ForceLoad Then
            StudyMemberItemViewModelCollection = New StudyMemberItemViewModelCollection(ParentCollection.ParentRecordCardViewModel,
                                                                                        ParentCollection.ParentContainerViewModel,
                                                                                        Me,
                                                                                        True)
            Dim vmServerReply = Await StudyMemberItemViewModelCollection.GetItemsByStudyMember(StudyMember)
            If Not vmServerReply.Success Then
                DisplayErrorMessage("Load Strudy Items", vmServerReply.ErrorContext)
            Else
                ' Bindings on the formatted totals are refreshed along with the collection, but
                ' only after a successful load.
                RaisePropertyChanged("StudyMemberItemViewModelCollection")
                RaisePropertyChanged("TotalCharge_Formatted")
                RaisePropertyChanged("TotalDiscount_Formatted")
            End If
            Return vmServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function
    Private Async Function LoadWebLinksAsync() As Task(Of ServerReplyContext)
        If WebLinkViewModelCollection Is Nothing Then
            WebLinkViewModelCollection = New WebLinkViewModelCollection(ParentCollection.ParentRecordCardViewModel,
                                                                        ParentCollection.ParentContainerViewModel,
                                                                        Me,
                                                                        True)
            ' Links are fetched for the Student link type, with Debtor as the key.
            Dim vmServerReply = Await WebLinkViewModelCollection.GetItemsByWebLinkTypeWebLinkKey(CommunicationInfo.CommunicationLinkTypeEnum.Student, Debtor)
            If Not vmServerReply.Success Then
                DisplayErrorMessage("Load Web Links", vmServerReply.ErrorContext)
            Else
                ' The change notice for the filtered list is raised on the collection itself, not
                ' on this view model.
                WebLinkViewModelCollection.RaisePropertyChanged("vmFilteredList")
            End If
            Return vmServerReply
        Else
            Return New ServerReplyContext
        End If
    End Function

    Private Async Function ServiceTypeLookup() As Task(Of Boolean)
        Dim vmoutcome As Boolean
        ' Starts as True, so a service type that is already cached counts as success without a
        ' server call.
        vmoutcome = True
        If LKServiceTypeModel Is Nothing Then
            Dim vmDataProxy = New ServiceTypeProxy
            ' Single quotes in the service type text are doubled so the value stays inside the
            ' quoted filter literal; a value with one apostrophe is sent with two.
            Dim vmServerReply = Await vmDataProxy.ServiceTypeLookupAsync("ServiceType = '" & Study_ServiceType.ToString.Replace("'", "''") & "'", False)
            If Not vmServerReply.Success Then
                DisplayErrorMessage("Get Service Type", vmServerReply.ErrorContext)
                vmoutcome = False
            Else
                ' A successful reply with no rows still counts as failure, and when several rows
                ' match only the first is cached.
                If vmServerReply.ModelList.Count = 0 Then
                    DisplayErrorMessage("Get Service Type", vmServerReply.ErrorContext)
                    vmoutcome = False
                Else
                    LKServiceTypeModel = vmServerReply.ModelList(0)
                End If
            End If
        End If
        Return vmoutcome
    End Function

    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        Dim vmServerReply = Await MyBase.AfterUpdateUserCode()
        ' Parent members are updated only when the base update succeeded and the item collection
        ' has been loaded.
        If vmServerReply.Success AndAlso StudyMemberItemViewModelCollection IsNot Nothing Then
            vmServerReply = Await ParentCollection.UpdateMembersAsync()
        End If
        Return vmServerReply
    End Function

    Public Async Sub TaskPanelSave() Implements ITaskPanelViewModel.TaskPanelSave
        ' Unmodified records skip the save entirely, and because this is an Async Sub, a failure
        ' is shown to the user rather than returned.
        If Modified Then
            Dim vmServerReply = Await Save()
            If Not vmServerReply.Success Then
                DisplayErrorMessage("Save Study Member", vmServerReply.ErrorContext)
            End If
        End If
    End Sub

    Public Async Function LoadStudyMemberAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Dim vmServerReply = Await GetItem(0)
            If Not vmServerReply.Success Then
                DisplayErrorMessage("Load Study Member", vmServerReply.ErrorContext)
            Else
                ' Lookups are loaded only after the item fetch succeeds.
                Await ParentCollection.LoadLookups()
            End If
            Return vmServerReply
        End If
        ' A record that is already loaded gets a new reply object without being fetched again.
        Return New ServerReplyContext
    End Function
End Class
