Imports Zendevio.Library.ViewModels
Imports System.Data.SqlClient
Imports Tortenix.Models.Extensions
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)

#Region "Base Method Overrides.."
    Public Overrides Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
        '----------------------------------------
        'make sure we track the changes to pupil activity start/end stages. This has to be done here
        If StudyMemberViewModelCollection IsNot Nothing Then StudyMemberViewModelCollection.IncrementUpdatePupilActivityStages()

        ' No server work is done here. The stage tracking above runs first and a fresh reply
        ' context is returned.
        Dim myReply As ServerReplyContext = Await Task.Run(Function() As ServerReplyContext
                                                               Return New ServerReplyContext
                                                           End Function)

        Return myReply
    End Function

    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        '----------------------------------------
        'update the student members
        'NB A student needs to be updated after the study
        Dim myReply As New ServerReplyContext
        If StudyMemberViewModelCollection IsNot Nothing Then myReply = Await StudyMemberViewModelCollection.UpdateMembersAsync()
        ' If the member update fails, the student is not reloaded and that failed reply goes back
        ' to the caller.
        If Not myReply.Success Then Return myReply

        'Update the student record card
        Return Await AfterStudyUpdatedLoadStudentAsync()
    End Function

#Region "Create/Add Study"

    Public Overrides Async Function BeforeSwitchToEditMode() As Task(Of ServerReplyContext)
#Region "Study Item & Fees"
        Dim myReply As New ServerReplyContext
        If StudyItemViewModelCollection IsNot Nothing Then
            'this query relies on the information in ItemModel.StudyItemModels
            For Each vmStudyItem In StudyItemViewModelCollection.vmList
                'create the model for each ivm
                If vmStudyItem.ItemModel Is Nothing Then
                    myReply = Await vmStudyItem.GetItem(0)

                    If Not myReply.Success Then
                        BaseViewModel.DisplayErrorMessage("Get Study Item",
                                                          myReply.ErrorContext, Nothing) 'display any error message

                        'couldn't get all the models
                        Exit For
                    Else
                        ' Each fetched model goes into ItemModel.StudyItemModels, because the
                        ' query this method prepares for reads that list. Only items without a
                        ' model are fetched, so models already present are not added again.
                        ItemModel.StudyItemModels.Add(vmStudyItem.ItemModel)
                    End If
                End If
            Next
        End If
#End Region

        ' After a failure this is the failed reply from the item that stopped the loop. If nothing
        ' needed fetching it is a new reply context.
        Return myReply
    End Function

#Region "Study Members"


    ''' <summary>
    ''' Each call replaces any existing member collection with a new one.
    ''' </summary>
    Private Async Function LoadStudyMembers() As Task(Of ServerReplyContext)
        '----------------------------------------
        'loads the study members collection
        'The most efficient way to do this is to allow the study members collection to perform the query
        'create the study member view model collection
        StudyMemberViewModelCollection = New StudyMemberViewModelCollection(Me, ParentContainerViewModel, Me, True)

        '----------------------------------------
        'load the lookup needed 
        'list lookups
        'get all the list looks to avoid accessing the server
        Await LoadListLookups(vmStudyListLookupEnum.LeaveReason)
        ' Both lookups are loaded before the member query, which is passed AvailableLeaveReasonLK.
        Await LoadListLookups(vmStudyListLookupEnum.DiscountCode)

        '----------------------------------------
        'load the students for the study
        Dim objEd8EventParam As ServerReplyContext = Await StudyMemberViewModelCollection.LoadStudyMembersByStudyAsync(Study, AvailableLeaveReasonLK, StudyItemViewModelCollection, FinanceManager)

        Return objEd8EventParam
    End Function

    ''' <summary>
    ''' Once the study is saved the member list is loaded again, so each student shows the
    ''' state the save left it in; with no member list open there is nothing to reload.
    ''' </summary>
    Private Async Function AfterStudyUpdatedLoadStudentAsync() As Task(Of ServerReplyContext)
        If StudyMemberViewModelCollection Is Nothing Then Return New ServerReplyContext
        Return Await LoadStudyMembers()
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Loads the service types and VAT codes that a new study takes its first of (SetLookupValues),
    ''' once, as the Xperios StudyViewModel.LoadLookupsAsync loads them; a failed reply leaves an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            Dim ServiceTypeReply = Await New ServiceTypeProxy().ServiceTypeLookupAsync("", False).ConfigureAwait(False)
            Dim ServiceTypeVMList As New List(Of LKServiceTypeViewModel)
            If ServiceTypeReply.Success Then
                For Each Model In ServiceTypeReply.ModelList
                    ServiceTypeVMList.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = Model})
                Next
            End If
            Me.ServiceTypeLK = ServiceTypeVMList
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")

            Dim VATCodeReply = Await New VATCodeProxy().VATCodeLookupAsync("", False).ConfigureAwait(False)
            Dim VATCodeVMList As New List(Of LKVATCodeViewModel)
            If VATCodeReply.Success Then
                For Each Model In VATCodeReply.ModelList
                    VATCodeVMList.Add(New LKVATCodeViewModel With {.LKVATCodeModel = Model})
                Next
            End If
            Me.VATCodeLK = VATCodeVMList
            RaisePropertyChanged("AvailableVATCodeLK")
            RaisePropertyChanged("VATCode_DisplayName")
        End If
        Return True
    End Function

#End Region

#Region "List Lookups"

    Public Enum vmStudyListLookupEnum
        LeaveReason
        DiscountCode
    End Enum

    ''' <summary>
    ''' Loads the list named by ListLookup once, as CentreViewModel.LoadListLookups does; a failed
    ''' load leaves it Nothing so the next call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmStudyListLookupEnum) As Task
        Select Case ListLookup
            Case vmStudyListLookupEnum.LeaveReason
                If Me.LeaveReasonLK Is Nothing Then
                    Dim reply = Await New LeaveReasonProxy().LeaveReasonLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", reply.ErrorContext.ToString)
                    Else
                        Me.LeaveReasonLK = reply.ModelList.Select(Function(m) New LKLeaveReasonViewModel With {.LKLeaveReasonModel = m}).ToList
                        RaisePropertyChanged("AvailableLeaveReasonLK")
                    End If
                End If
            Case vmStudyListLookupEnum.DiscountCode
                If Me.DiscountCodeLK Is Nothing Then
                    Dim reply = Await New DiscountCodeProxy().DiscountCodeLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading DiscountCode Lookup", reply.ErrorContext.ToString)
                    Else
                        Me.DiscountCodeLK = reply.ModelList.Select(Function(m) New LKDiscountCodeViewModel With {.LKDiscountCodeModel = m}).ToList
                        RaisePropertyChanged("AvailableDiscountCodeLK")
                    End If
                End If
        End Select
    End Function

#End Region

#End Region

#End Region

End Class
