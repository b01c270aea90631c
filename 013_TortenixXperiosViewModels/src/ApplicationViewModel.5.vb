' Loads an application's dependent application lines and saves the application record. Lines are
' fetched only when the dependants mask includes the line flag: lookups load first, then data-load
' setup, then items for this ApplicationID go onto ItemModel. LoadLinkedTablesAsync later hands
' that list to the child collection. Saving runs the before hook, the proxy update and the after
' hook in that order, stopping at the first failed reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Sub View Models Methods "

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' The bitwise And gives a nonzero value, read as True, only when the line flag is set in
        ' the mask.
        If (Me.IncludeDependantsMask And ApplicationDependantEnum.ApplicationLineModel) Then Await Me.ApplicationLineViewModelCollection.LoadLookupsAsync()

        If (Me.IncludeDependantsMask And ApplicationDependantEnum.ApplicationLineModel) Then

            Dim loReply As ServerReplyContext = Await Me.ApplicationLineViewModelCollection.InitialiseDataloadAsync
            Using loReply

                Dim loItemsReply = Await Me.ApplicationLineViewModelCollection.GetItemsByApplicationIDAsync(Me.ApplicationID, 0)
                Using loItemsReply

                    ' On failure the error is shown and ApplicationLineModels keeps its previous
                    ' value.
                    If (Not loItemsReply.Success) Then
                        Me.DisplayErrorMessage("Get child ApplicationLine records", loItemsReply.ErrorContext, Nothing)
                        Return loItemsReply.ToServerReplyContext
                    End If

                    Me.ItemModel.ApplicationLineModels = loItemsReply.ModelList
                End Using
            End Using
        End If

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        If (Me.IncludeDependantsMask And ApplicationDependantEnum.ApplicationLineModel) Then Await Me.ApplicationLineViewModelCollection.LoadDependantListAsync(Me.ItemModel.ApplicationLineModels)

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

#End Region

#Region " Save / Load Data Methods "
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim loRepCtx As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync

        If (Not loRepCtx.Success) Then Return loRepCtx

        loRepCtx = Await New ApplicationProxy(Me.UseMaster, False).UpdateApplicationModelAsync(Me.ItemModel)

        If (Not loRepCtx.Success) Then Return loRepCtx

        loRepCtx = Await Me.AfterUpdateUserCodeAsync
        ' Modified stays True if the after hook fails, even though the update has already
        ' succeeded.
        If (loRepCtx.Success) Then Me.Modified = False

        Return loRepCtx
    End Function
#End Region
End Class
