' Compiled only when ExcludeOnAppType is not "ADMIN", this code loads, refreshes and saves one
' application line through ApplicationLineProxy. GetItem(ID) stores the ID and delegates to the
' parameterless GetItem, which loads lookups when there is no parent collection, fetches the
' model, loads linked tables and notifies bindings. Save chains validation, a before-update hook,
' the proxy update and an after-update hook. ReadDisabilityNote fetches the note separately and
' flags its reading state on ItemModel.
#If ExcludeOnAppType <> "ADMIN" Then
Imports System.Data.SqlClient
Imports Tortenix.Classes
Imports Tortenix.Classes.Extensions
Imports Tortenix.Classes.Models
Imports Tortenix.Classes.Web

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Classes

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Being an Async Sub, callers cannot await it; DisabilityNote_Reading is reset after both the
    ''' success and the error branch.
    ''' </summary>
    Private Async Sub ReadDisabilityNote()

        ItemModel.DisabilityNote_Reading = True
        Dim proxy = New ApplicationLineProxy
        Dim Reply = Await proxy.GetApplicationLineDisabilityNoteAsync(ApplicationLine, False)
        If Reply.Success Then
            ItemModel.DisabilityNote_Read = True
            ItemModel.DisabilityNote = Reply.ReplyObject
            RaisePropertyChanged(NameOf(DisabilityNote))
            RaisePropertyChanged(NameOf(DisabilityNote_Visible))
            PropertyModified(NameOf(DisabilityNote), "", False)
        Else
            DisplayErrorMessage("Get ApplicationLine DisabilityNote", Reply.ErrorContext, Nothing)
        End If
        ItemModel.DisabilityNote_Reading = False

    End Sub
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired returns False nothing is fetched and a new default
        ' ServerReplyContext is returned instead.
        If UpdateRequired() Then

            '--- this reqired the lookup collection be filled before allowing a script to update or insert records which affect these lookups
            '    properties such as relationship detail etc 
            If ParentCollection Is Nothing Then

                With Me
                    If Not .LookupsLoaded Then .LookupsLoaded = Await .LoadLookups()
                End With


            End If

            BeforeGetItem()

            Dim Proxy = New ApplicationLineProxy()
            Dim GetReply = Await Proxy.GetApplicationLineAsync(ID, Me.IncludeDependantsMask, False)


            If GetReply.Success Then

                ' A successful reply without a model is turned into a failure with a not-found
                ' error, so callers only see Success when a model arrived.
                If GetReply.Model Is Nothing Then

                    GetReply.ResultInformation = ""
                    GetReply.Success = False
                    GetReply.ErrorContext = New ErrorContext(
                        $"ApplicationLine with ID {Me.ID} not found", "", "")
                    Return GetReply.ToServerReplyContext

                Else

                    ItemModel = GetReply.Model
                    LoadLinkedTables()
                    AfterGetItem()

                    ' An empty property name notifies bindings that every property changed;
                    ' Modified is then cleared so loading does not count as an edit.
                    RaisePropertyChanged("")

                    Modified = False
                End If

            End If


            Return GetReply.ToServerReplyContext
        End If

        Return New ServerReplyContext

    End Function


    ''' <summary>
    ''' Each stage runs only if the previous one succeeded, the first failing reply is returned, and
    ''' Modified is cleared only after all four stages succeed.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim Reply = OKToSave()

        If Reply.Success Then

            Reply = Await BeforeUpdateUserCode()

            If Reply.Success Then

                Dim Proxy = New ApplicationLineProxy()
                Reply = Await Proxy.UpdateApplicationLineAsync(ItemModel, False)

                If Reply.Success Then

                    Reply = Await AfterUpdateUserCode()

                    If Reply.Success Then

                        Modified = False
                        Return Reply

                    End If

                End If

            End If

        End If

        Return Reply

    End Function

End Class
#End If
