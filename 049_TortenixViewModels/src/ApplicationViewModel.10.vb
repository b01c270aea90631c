Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels


Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "CRUD Methods"

#Region "Read"

    ''' <summary>
    ''' Gets the Application model data and it's 1:M and M:M relations
    ''' </summary>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Resolve the includeDependantsMask
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If we already have the data we require
        If Not UpdateRequired() Then Return New ServerReplyContext()
        ' Lets make sure the lookups are loaded - if this is a stand alone application
        If ParentCollection Is Nothing AndAlso Not LookupsLoaded Then LookupsLoaded = Await LoadLookups()
        ' Do any pre update work
        BeforeGetItem()
        ' Communicate with Web API
        Dim DataProxy = New ApplicationProxy
        ' This uses the mask stored above, not the parameter, so the two always match.
        Dim ServerReply = Await DataProxy.GetApplicationAsync(ID, Me.IncludeDependantsMask, False)
        ' Check the reply was not an error
        If ServerReply.Success Then
            ' The reply is successful but we didn't find any data for the given ID
            ' This is a bit of an edge case that means you are directly calling the actual viewmodel from the database 
            If ServerReply.Model Is Nothing Then
                ' A successful reply with no model is turned into a failure so the caller sees
                ' "not found". ItemModel and Modified are left untouched in this case.
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"Application with ID {ID} not found", "", "")
                ' Send the reply to the client
                Return ServerReply.ToServerReplyContext
            End If
            ' Copy the server model to the view model
            ItemModel = ServerReply.Model
            ' Now Load any complex relations
            LoadLinkedTables()
            ' The item has been succesfully updated
            AfterGetItem()
            ' Let the UI know everything has changed - so it will update
            RaisePropertyChanged("")
            ' Set that the item does not need updating
            Modified = False
        End If
        ' Send the reply to the client
        Return ServerReply.ToServerReplyContext
    End Function

#End Region

#Region "Update"

    'This code does not fully update the local relations back to server for inserting
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each step runs only if the one before it succeeded, so the reply returned is the
        ' first failure or the last success.
        Dim ServerReply = OKToSave()
        If ServerReply.Success Then
            ServerReply = Await BeforeUpdateUserCode()
            If ServerReply.Success Then
                Dim dataProxy = New ApplicationProxy
                ServerReply = Await dataProxy.UpdateApplicationAsync(ItemModel, False)
                If ServerReply.Success Then
                    ' Now we must insert or update any one to many relation
                    ServerReply = Await AfterUpdateUserCode()
                    If ServerReply.Success Then
                        ' Modified is cleared only when every step succeeded. If the server
                        ' update succeeds but AfterUpdateUserCode fails, the item stays marked
                        ' modified even though the server already holds the changes.
                        Modified = False
                    End If
                End If
            End If
        End If
        ' A failed OKToSave skips the server call entirely.
        Return ServerReply
    End Function

#End Region

#End Region

End Class
