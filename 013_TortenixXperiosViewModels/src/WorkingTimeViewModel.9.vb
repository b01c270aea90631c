' Loads one working-time record from the server through WorkingTimeProxy and saves it back, and
' each step reports its outcome as a ServerReplyContext. Loading first checks whether an update is
' needed, then loads lookups only when there is no parent collection. It then fetches the model,
' runs the linked-table and after-load hooks, and clears Modified. Saving runs the before-update
' hook, sends ItemModel to the proxy, runs the after-update hook, then clears Modified and
' refreshes the LK data. A failing step returns its reply at once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class WorkingTimeViewModel


    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses Me.WorkingTime as the ID for the overload below.
        Return Await Me.GetItemAsync(Me.WorkingTime, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim sm As ServerModelReplyContext(Of WorkingTimeModel)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new default reply comes back and nothing is fetched.
        If Not Await Me.UpdateRequiredAsync Then Return New ServerReplyContext()
        If (ParentCollection Is Nothing) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Me.BeforeGetItem()
        Dim DBAccess As New WorkingTimeProxy(Me.UseMaster, False)
        sm = Await DBAccess.GetWorkingTimeModelAsync(ID)
        If sm.Success Then
            ' A successful call that returns no model is turned into a failed reply with a
            ' not-found error.
            If sm.Model Is Nothing Then
                sm.ResultInformation = ""
                sm.Success = False
                sm.ErrorContext = New ErrorContext($"WorkingTime with ID {ID} not found", "", "")
                Return sm.ToServerReplyContext()
            End If
            Me.ItemModel = sm.Model
        
            Dim sr As ServerReplyContext = Await LoadLinkedTablesAsync()
            If Not sr.Success Then Return sr
            Dim sol As ServerReplyContext = Await AfterGetItemAsync()
            If Not sol.Success Then Return sol
            ' This is cleared after the load hooks succeed, so a fully loaded record starts out
            ' unmodified.
            Modified = False
        End If
        Return sm.ToServerReplyContext
    End Function

    Protected Friend Overridable Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Finishes at once with a new default reply and makes no server call.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext 
        Dim DBAccess As WorkingTimeProxy

        sr = Await BeforeUpdateUserCodeAsync()
        If Not sr.Success Then
            Return sr
        End If

        DBAccess = New WorkingTimeProxy(Me.UseMaster, False)
        sr = await DBAccess.UpdateWorkingTimeModelAsync(Me.ItemModel)
        If Not sr.Success Then Return sr


            sr = Await AfterUpdateUserCodeAsync()
            If Not sr.Success Then Return sr


        Me.Modified = False
        ' This is reached only after the save and the after-update hook succeed. Its result is not
        ' checked, and the reply from the after-update hook is what gets returned.
        Await Me.UpdateLKDataAsync(DBAccess)


        Return sr
    End Function

End Class
