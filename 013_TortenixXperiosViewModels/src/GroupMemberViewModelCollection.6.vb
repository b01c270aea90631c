' Loads group members from the server through a GroupMemberProxy using one of four lookup keys,
' and turns each returned model into a GroupMemberViewModel tied to this collection. Every method
' follows the same path: optionally clear VmList, call the matching proxy lookup, stop on a failed
' reply, then build and initialise one view model per returned model, in server order. The proxy
' is disposed by the Using block, even on the early failure return. Passing ClearList as False
' appends to the current list rather than replacing it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class GroupMemberViewModelCollection

#Region "Dataload - LOOKUP"


    ''' <summary>
    ''' Only this lookup checks for duplicates when appending. With ClearList False, any returned
    ''' model whose ID already appears in VmList is skipped, so loading the same VAT code twice adds
    ''' nothing new. With ClearList True the check is skipped because the list was just emptied.
    ''' </summary>
    Public Overloads Async Function GetLookupByVATCodeAsync(VATCode As Guid,
                                                            Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed reply leaves the list empty rather
        ' than keeping the old contents.
        If ClearList Then Me.VmList.Clear()

        ' Call our server function.
        Using proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Server_Reply = Await proxy.GroupMemberLookupByVATCodeAsync(VATCode)
            ' The server's failure is converted and passed back to the caller, and no view models
            ' are created.
            If Not Server_Reply.Success Then Return Server_Reply.ToServerReplyContext

            ' Transfer to the VIEW MODEL list.
            For Each Model In Server_Reply.ModelList

                ' There must be no dupes.
                If Not ClearList AndAlso (From m In Me.VmList Where m.ID = Model.ID).Any Then Continue For

                Dim NewVM = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                ' Each view model is initialised and awaited one at a time, so the next model
                ' waits until the current one has finished its data load.
                Await NewVM.InitialiseDataloadAsync()

            Next

        End Using

        ' On success a new ServerReplyContext is returned rather than the server's own reply.
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Unlike the VAT code lookup, this method adds no duplicate check, so appending with ClearList
    ''' False can repeat members already in the list.
    ''' </summary>
    Public Overloads Async Function GetLookupByStatusAsync(Status As String,
                                                           Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        ' Call our server function.
        Using proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Server_Reply = Await proxy.GroupMemberLookupByStatusAsync(Status)
            If Not Server_Reply.Success Then Return Server_Reply.ToServerReplyContext

            ' Transfer to the VIEW MODEL list.
            For Each Model In Server_Reply.ModelList
                Dim NewVM = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await NewVM.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Both keys are sent together in a single proxy call.
    ''' </summary>
    Public Overloads Async Function GetLookupByGroupIDAcademicYearAsync(GroupID As Guid,
                                                                        AcademicYear As Guid,
                                                                        Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        ' Call our server function.
        Using proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Server_Reply = Await proxy.GroupMemberLookupByGroupIDAcademicYearAsync(GroupID, AcademicYear)
            If Not Server_Reply.Success Then Return Server_Reply.ToServerReplyContext

            ' Transfer to the VIEW MODEL list.
            For Each Model In Server_Reply.ModelList
                Dim NewVM = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await NewVM.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The ClearList behaviour matches the status lookup, including the absence of any duplicate
    ''' check when appending.
    ''' </summary>
    Public Overloads Async Function GetLookupByTransferedFromAsync(TransferedFrom As Guid,
                                                                   Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        ' Call our server function.
        Using proxy As New GroupMemberProxy(Me.UseMaster, False)
            Dim Server_Reply = Await proxy.GroupMemberLookupByTransferedFromAsync(TransferedFrom)
            If Not Server_Reply.Success Then Return Server_Reply.ToServerReplyContext

            ' Transfer to the VIEW MODEL list.
            For Each Model In Server_Reply.ModelList
                Dim NewVM = New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Model}, False)
                Await NewVM.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext
    End Function


#End Region

End Class
