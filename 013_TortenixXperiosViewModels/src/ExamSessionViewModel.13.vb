' Loads one exam session into this view model from the server, together with its lookups and, when
' asked, its time slots. GetItemAsync stores the dependants mask, loads lookups, fetches the model
' through ExamSessionProxy, stores it in ItemModel, and then calls LoadLinkedTablesAsync.
' LoadLinkedTablesAsync reads both the stored mask and ItemModel. GetLookupItemAsync builds the
' lookup view model separately.
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ModelToDTOMapping
Imports Tortenix.Xperios.Core.DTOToModelMapping
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServerControllerResult
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DynamicFilters
Imports Tortenix.Xperios.Core.DynamicFilters.DynamicFilteringExpressions

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region " LookupItemAsync & GetItemAsync "

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply comes back and nothing is fetched.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        ' IMPORTANT: Don't forget that LOOKUPs should be loaded BEFORE GetItem is called.
        LookupsLoaded = Await LoadLookupsAsync()

        Me.BeforeGetItem()


        Dim lGetModelDTOReply = Await New ExamSessionProxy(UseMaster, False).GetExamSessionModelAsync(ID, IncludeDependantsMask)

        With lGetModelDTOReply
            If Not .Success Then Return lGetModelDTOReply.ToServerReplyContext() ' exit on error or if user was not authenticated

            ' A successful reply with no model counts as not found, so the reply is turned into a
            ' failure that names the ID.
            If .Model Is Nothing Then
                .ResultInformation = ""
                .Success = False
                .ErrorContext = New ErrorContext($"ExamSession with ID {ID} not found", "", "")
                Return .ToServerReplyContext()
            End If

            Me.ItemModel = .Model
            ' This must come after ItemModel is set, because the time slot list is read from
            ' ItemModel.ExamSessionTimeSlotModels.
            Await Me.LoadLinkedTablesAsync()


            ' The AfterGetItemAsync method may retrieve additional linked data that is not normally retrieved with the standard Get.
            Await Me.AfterGetItemAsync()
            MyBase.Modified = False ' Set Modified to false after GetItem is finished (because something might rely on Modified during GetItem)
            Return .ToServerReplyContext()
        End With
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup item is fetched only while LKViewModel is Nothing. After a failed fetch it
        ' stays Nothing, so the next call tries again.
        If LKViewModel Is Nothing Then

            Using lProxy As New ExamSessionProxy(UseMaster, False)
                Dim lGetLKModelDTOReply = Await lProxy.ExamSessionLookupItemAsync(ID)

                If lGetLKModelDTOReply.Success Then
                    Me.LKViewModel = New LKExamSessionViewModel With {
                    .LKExamSessionModel = lGetLKModelDTOReply.Model}
                    Await LoadLookupsAsync()

                End If
                Return lGetLKModelDTOReply
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Only bit 1 of the mask selects time slots. A mask of 3 gives 3 And 1 = 1, so they load;
        ' a mask of 2 gives 0, so they are skipped.
        If (MyBase.IncludeDependantsMask And 1) <> 0 Then
            Await ExamSessionTimeSlotViewModelCollection.LoadDependantListAsync(ItemModel.ExamSessionTimeSlotModels)
            ExamSessionTimeSlotViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrentRecord)
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

End Class
