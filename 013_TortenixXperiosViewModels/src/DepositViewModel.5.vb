Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DepositViewModel

#Region "Linked Tables Loading"

    ''' <summary>
    ''' Get all linked DataObjects for the DataObject
    ''' </summary>
    ''' <returns>Server reply context containing the results of the operation</returns>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked DataObjects are fetched for a deposit. A fresh reply context is returned
        ' through an already completed task, so callers still await and check a reply in the
        ' usual way.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Load all the required linked tables for the ViewModel, if any
    ''' </summary>
    ''' <remarks>
    ''' Each module override will be responsible for loading any linked data table LKModels they may hold,
    ''' along with any different/additional Retention Data that might be required for the ViewModel functions
    ''' </remarks>
    ''' <returns>Server reply context containing the results of the operation</returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked LK tables are loaded for a deposit, so nothing is read before the
        ' ViewModel is used. Task.FromResult is already complete, so awaiting it adds no wait.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

#End Region

#Region "Save Data"

    ''' <summary>
    ''' Save the DataObject (if needed)
    ''' </summary>
    ''' <remarks>
    ''' Each DataObject specific module should override this function to call the specific save function
    ''' </remarks>
    ''' <returns>Server reply context containing the results of the operation</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Fire the pre update event
        Dim mTempReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        ' Check the result of the update
        If (mTempReplyContext.Success) Then
            ' Create the new proxy object
            Dim mNewDepositProxy As New DepositProxy(Me.UseMaster, False)

            ' Update the data
            mTempReplyContext = Await mNewDepositProxy.UpdateDepositModelAsync(Me.ItemModel)

            ' Check the result of the save operation
            If (mTempReplyContext.Success) Then
                ' Fire the post update event
                mTempReplyContext = Await AfterUpdateUserCodeAsync()

                ' Check the result of the update
                If (mTempReplyContext.Success) Then
                    ' Reset the modified flag
                    Modified = False

                    ' Update the additional table data (if needed)
                    Await UpdateLKDataAsync(mNewDepositProxy)
                End If
            End If
        End If

        ' Send the reply to the caller
        Return mTempReplyContext

    End Function

#End Region

#Region "Update LKData"

    ''' <summary>
    ''' Updates the additional data in LK tables (if any) related to the DataObject
    ''' </summary>
    ''' <param name="DepositProxy">DataProxy object that exposes the functions required to update the LK data</param>
    ''' <remarks>
    ''' Function is called automatically as part of the DataObject save procedures
    ''' 
    ''' Each DataObject specific module should override this function to call the specific DataProxy update function
    ''' if the DataObject utilises any LK tables
    ''' </remarks>
    Public Async Function UpdateLKDataAsync(DepositProxy As DepositProxy) As Task

        ' Check the LK Data state
        If (ItemModel.WasAddedOrModified()) Then
            ' Need to Sync the LK Deposit item
            Await DepositProxy.UpdateDepositToSyncAsync(True, New DepositModel() With {.TransID = TransID, .TransDate = TransDate, .TransValue = TransValue, .ReceiptType = ReceiptType, .Narrative = Narrative, .Debtor = Debtor, .SourceType = SourceType, .SourceID = SourceID, .CardTransaction = CardTransaction, .RefundDate = RefundDate, .RefundCardTransaction = RefundCardTransaction})
        ElseIf (ItemModel.WasDeleted()) Then
            ' Need to Sync the deletion of the LK Deposit item
            Await DepositProxy.DeleteDepositToSyncAsync(True, TransID)
        End If

    End Function

#End Region

#Region "Lookup Helper functions"

    ''' <summary>
    ''' Executes any code or logic needed to load the lookup data
    ''' </summary>
    ''' <remarks>Expected to be overriden by those module's who need to perform any data load before the lookups are ready to use</remarks>
    ''' <returns>True on load success, False otherwise</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Mark the data as loaded
        LookupsLoaded = True

        ' Done
        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
