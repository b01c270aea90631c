' Fetches, saves and prepares lookup data for one category-response record through its proxy.
' GetItem first records the ID and include mask, then returns early unless an update is needed,
' and loads lookups itself only when no parent collection supplies them. It then fetches the
' model, runs the before and after hooks around the linked-table load, and clears the modified
' state. Save runs a fixed chain of checks: OKToSave, the before-update hook, the server update
' and the after-update hook, where any failure stops the chain. Only a fully successful save
' clears Modified and pushes a sync copy through UpdateLKData. LoadLookups fills the two lookup
' lists at most once per instance, guarded by LookupsLoaded.
Imports System
Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.Modules
Imports Tortenix.Core.Utilities
Imports Tortenix.Core.Enums
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.CodeDom.Compiler
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq

Partial Public Class VisionObservationCategoryResponseViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Overrides "

#Region " GetItem "

    ''' <summary>
    ''' Stores the ID on the instance before delegating, because the parameterless overload reads
    ''' Me.ID for both the fetch and the not-found message.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.ID = ID
        Dim GetItemResult As ServerReplyContext = Await GetItem(IncludeDependantsMask)
        Return GetItemResult
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        'Set the IncludeDependantsMask
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Only fetch the object from the server if UpdateRequired = True
        'This may prevent an object being re-fetched if it is already populated...
        If UpdateRequired() = False Then
            ' Skips the server entirely and returns a new default reply; ItemModel, lookups and
            ' Modified stay as they were.
            Return New ServerReplyContext
        End If

        ' A listed instance takes its lookup lists from the parent collection through the list
        ' getters, so only a standalone instance fetches them here.
        If Me.ParentCollection Is Nothing Then
            'If this ViewModel is standalone, Load the Lookups
            Me.LookupsLoaded = Await LoadLookups()
        End If

        'Prepare Before Fetch
        BeforeGetItem()

        'Create a new VisionObservationCategoryResponse Proxy instance
        Dim ZendevioProxy As VisionObservationCategoryResponseProxy = New VisionObservationCategoryResponseProxy

        'Retrieve the Server Reply Context
        Dim GetVisionObservationCategoryResponseResult As ServerModelReplyContext(Of VisionObservationCategoryResponseModel) = Await ZendevioProxy.GetVisionObservationCategoryResponseAsync(Me.ID, False)
        ' On a failed reply nothing below runs, so the previous ItemModel and Modified state
        ' remain and the reply is returned unchanged.
        If GetVisionObservationCategoryResponseResult.Success Then
            'Proceed to process the new model, only if success
            If GetVisionObservationCategoryResponseResult.Model Is Nothing Then
                ' A successful reply without a model is turned into a failure, so a missing ID
                ' reaches the caller as Success False with a "VisionObservationCategoryResponse
                ' with ID ... not found" error instead of a Nothing model.
                GetVisionObservationCategoryResponseResult.ResultInformation = ""
                GetVisionObservationCategoryResponseResult.Success = False
                GetVisionObservationCategoryResponseResult.ErrorContext = New ErrorContext(String.Format("VisionObservationCategoryResponse with ID {0} not found", Me.ID), "", "")
                Return GetVisionObservationCategoryResponseResult.ToServerReplyContext
            End If

            'SET THE UPDATED MODEL
            Me.ItemModel = GetVisionObservationCategoryResponseResult.Model

            'Load IDependantViewModels
            LoadLinkedTables()

            'Perform actions after dependant view models have been loaded
            AfterGetItem()

            'SET THE VIEWMODEL MODIFIED STATE
            Me.RaisePropertyChanged("")
            ' An empty property name notifies bindings that every property may have changed.
            ' Modified is cleared last, so the loaded record starts unmodified even if the earlier
            ' steps went through setters that mark it modified.
            Me.Modified = False
        End If

        Return GetVisionObservationCategoryResponseResult.ToServerReplyContext
    End Function

#End Region

#Region " Save "

    ''' <summary>
    ''' Each stage's reply replaces replyContext, so the first failing stage decides what the caller
    ''' gets back and every later stage is skipped.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' A failed OKToSave returns before any hook or proxy call runs.
        Dim replyContext As ServerReplyContext = OKToSave()
        If replyContext.Success = False Then
            Return replyContext
        End If

        'Perform the UpdateBefore LINKED data saved via User Code...
        replyContext = Await BeforeUpdateUserCode()
        If replyContext.Success Then

            'Create a new VisionObservationCategoryResponse Proxy instance
            Dim ZendevioProxy As VisionObservationCategoryResponseProxy = New VisionObservationCategoryResponseProxy
            ' If the server update fails, AfterUpdateUserCode is not run and Modified stays True,
            ' so the caller can retry the save.
            replyContext = Await ZendevioProxy.UpdateVisionObservationCategoryResponseAsync(Me.ItemModel, False)

            If replyContext.Success Then
                'Perform the UpdateAfter LINKED Data saved via User Code...
                replyContext = Await AfterUpdateUserCode()

                If replyContext.Success Then
                    'SAVED SUCCESSFULLY, Update the Modified state
                    Me.Modified = False

                    ' Runs only after every stage has succeeded and reuses the same proxy. Its
                    ' outcome is not checked and does not change the reply that Save returns.
                    Await UpdateLKData(ZendevioProxy)
                End If
            End If
        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Chooses the sync action from the model's flags. An added or modified record is copied whole
    ''' into a sync model, a deleted one is sent by key alone, and a model with neither flag sends
    ''' nothing.
    ''' </summary>
    Public Overloads Async Function UpdateLKData(VisionObservationCategoryResponseProxy As VisionObservationCategoryResponseProxy) As Task
        'Save LKVisionObservationCategoryResponse
        If ItemModel.WasAddedOrModified Then
            ' The four values are read through this view model's properties, which read ItemModel
            ' outside design mode, so they reflect the model just saved.
            Dim newVisionObservationCategoryResponseModel As New syncVisionObservationCategoryResponseModel
            newVisionObservationCategoryResponseModel.VisionObservationCategoryResponse = VisionObservationCategoryResponse
            newVisionObservationCategoryResponseModel.VisionObservationCategory = VisionObservationCategory
            newVisionObservationCategoryResponseModel.VisionObservationSectionResponse = VisionObservationSectionResponse
            newVisionObservationCategoryResponseModel.NoOfQuestionsAnswered = NoOfQuestionsAnswered

            Await VisionObservationCategoryResponseProxy.UpdateVisionObservationCategoryResponseToSyncAsync(True, newVisionObservationCategoryResponseModel, False)
        ElseIf ItemModel.WasDeleted Then
            ' A delete needs only the record key, VisionObservationCategoryResponse.
            Await VisionObservationCategoryResponseProxy.DeleteVisionObservationCategoryResponseToSyncAsync(True, VisionObservationCategoryResponse, False)
        End If
    End Function

#End Region

#Region " LoadLookups "

    ''' <summary>
    ''' Returns True on every path, even when a lookup fetch fails, so the result only means the
    ''' load was attempted.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then

            ' The flag is set before the first await, so a second call made while the fetches are
            ' pending returns at once without fetching again.
            LookupsLoaded = True

            Dim VisionObservationCategoryProxy As New VisionObservationCategoryProxy
            ' Because of ConfigureAwait(False), the code after this await, including the change
            ' notifications, may continue off the calling context.
            Dim VisionObservationCategoryResult As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupAsync("", False).ConfigureAwait(False)
            Dim VisionObservationCategoryList As New List(Of LKVisionObservationCategoryViewModel)
            If VisionObservationCategoryResult.Success Then
                For Each objModel As LKVisionObservationCategoryModel In VisionObservationCategoryResult.ModelList
                    Dim NewLK As New LKVisionObservationCategoryViewModel
                    NewLK.LKVisionObservationCategoryModel = objModel
                    VisionObservationCategoryList.Add(NewLK)
                Next
                VisionObservationCategoryLK = VisionObservationCategoryList
            Else
                ' A failed fetch stores an empty list rather than Nothing, so
                ' AvailableVisionObservationCategoryLK returns an empty list instead of Nothing.
                VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
            End If
            ' Notifies the filtered list and the display name, which both derive from the list
            ' just stored.
            RaisePropertyChanged("AvailableVisionObservationCategoryLK")
            RaisePropertyChanged("VisionObservationCategory_DisplayName")
            RaisePropertyChanged("VisionObservationCategory_DisplayName")


            Dim VisionObservationSectionResponseProxy As New VisionObservationSectionResponseProxy
            ' The section-response lookup follows the same pattern: it wraps each model in a view
            ' model, falls back to an empty list on failure and then notifies the properties that
            ' derive from the list.
            Dim VisionObservationSectionResponseResult As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await VisionObservationSectionResponseProxy.VisionObservationSectionResponseLookupAsync("", False).ConfigureAwait(False)
            Dim VisionObservationSectionResponseList As New List(Of LKVisionObservationSectionResponseViewModel)
            If VisionObservationSectionResponseResult.Success Then
                For Each objModel As LKVisionObservationSectionResponseModel In VisionObservationSectionResponseResult.ModelList
                    Dim NewLK As New LKVisionObservationSectionResponseViewModel
                    NewLK.LKVisionObservationSectionResponseModel = objModel
                    VisionObservationSectionResponseList.Add(NewLK)
                Next
                VisionObservationSectionResponseLK = VisionObservationSectionResponseList
            Else
                VisionObservationSectionResponseLK = New List(Of LKVisionObservationSectionResponseViewModel)
            End If
            RaisePropertyChanged("AvailableVisionObservationSectionResponseLK")
            RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")
            RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")

        End If
        Return True

    End Function

#End Region

#End Region

End Class
