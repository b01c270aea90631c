#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.InversionOfControl
Imports Tortenix.DataProxy
Imports System.ComponentModel
Imports Tortenix.Models


#End Region

Partial Public Class ExamSessionViewModel
    Inherits RecordCardBaseViewModel(Of ExamSessionModel)

    ''' <summary>
    ''' Get Item (Sets the ID first)
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The other overload reads Me.ID for both UpdateRequired and the fetch, so it must be set
        ' first.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Get Item (Uses currently set ID)
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Set the Include Dependents flag
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Nothing to do if no update is required
        If Not UpdateRequired() Then Return New ServerReplyContext()

        'Make sure any linked data is loaded first
        LookupsLoaded = Await LoadLookups()

        'Do any preprocessing here - loading LK Views, setting LK Keys etc....
        BeforeGetItem()

        'Fetch the Exam Session Model
        Dim proxy As New ExamSessionProxy()
        ' A successful reply with no model is turned into a not-found failure, so a successful
        ' result always means ItemModel was replaced.
        Dim result = Await proxy.GetExamSessionAsync(ID, False)
        If result.Success Then
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"ExamSession with ID {ID} not found", "", "")
                Return result.ToServerReplyContext
            Else
                ItemModel = result.Model
                'Load Linked Tables
                LoadLinkedTables()
                'Do any post-processing here
                AfterGetItem()
                'Notify Model Changes
                RaisePropertyChanged("")
                'Reset ViewModel flags
                Modified = False
            End If
        End If
        ' On a failed fetch the server reply is returned as is, and ItemModel and Modified keep
        ' their earlier values.
        Return result.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItem() As System.Threading.Tasks.Task(Of ServerReplyContext)
        'Set the LK View Model
        If LKViewModel Is Nothing Then
            Using proxy As New ExamSessionProxy
                Dim lkRslt = Await proxy.ExamSessionLookupItemAsync(ID, False)
                If lkRslt.Success Then
                    LKViewModel = New LKExamSessionViewModel With {.LKExamSessionModel = lkRslt.Model}
                    Await LoadLookups()
                End If
                ' On failure LKViewModel stays Nothing, so a later call tries the lookup again.
                Return lkRslt
            End Using
        End If
        Return New ServerReplyContext()
    End Function

#Region "Data Persistence"

    ''' <summary>
    ''' Updates the current object
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)


        'Check if save is permitted
        Dim result = OKToSave()
        If result.Success = True Then
            'Notify user
            Me.StartScreenUpdate("Updating " & DisplayName, 0)
            'Run any user defined code for pre-save
            result = Await BeforeUpdateUserCode()

            If result.Success Then

                'Save ItemModel 
                Dim proxy As New ExamSessionProxy()
                'Only save if added, edited or deleted
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' Stages are counted before the call and progress after it, so each proxy call
                    ' advances progress by one step even when it fails.
                    UpdateStages += 1
                    result = Await proxy.UpdateExamSessionAsync(Me.ItemModel, False)
                    UpdateProgress += 1

                    If result.Success Then

                        'Cache a reference to the LK view model
                        Dim LKVM As LKExamSessionViewModelCollection = Nothing
                        ' This is captured before AfterUpdateUserCode runs. If the displayed
                        ' collection is another type, LKVM stays Nothing and no list is refreshed.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKExamSessionViewModelCollection Then LKVM = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection

                        'Call After Update Code (From Partial Class)
                        result = Await AfterUpdateUserCode()

                        ' AcceptAllChanges runs only after the after-update code succeeds.
                        ' Otherwise the model keeps its change flags, so the next save sends it
                        ' again.
                        If result.Success Then

                            'Reset Modified Flag (ViewModel)
                            Modified = False

                            'Update Any LK Data
                            Await UpdateLKData(proxy, LKVM)

                            'Refresh Any Lookup List
                            If LKVM IsNot Nothing Then LKVM.RefreshLookupList()

                            'Notify Model Changes (For LKViewModel)
                            RaisePropertyChanged("LKViewModel")

                            'Accept Changes
                            ItemModel.AcceptAllChanges()

                        End If

                    End If
                End If

            End If

            'Restore UI
            EndScreenUpdate()

        End If

        ' If nothing was modified, this is the result of BeforeUpdateUserCode.
        Return result

    End Function

#End Region


End Class
