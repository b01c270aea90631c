Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModelCollection

    ''' <summary>
    ''' Returns the proxy's failure reply, or a new ServerReplyContext once every row is loaded.
    ''' With ClearList False, rows whose ID is already listed are skipped.
    ''' </summary>
    Public Async Function GetLookupByCreatedByAsync(CreatedBy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the query, so a failed query still leaves the list empty.
        If ClearList Then

            ' clear the current list
            Me.VmList.Clear()

        End If

        ' define a datacontext
        Using DLContext = New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)

            ' run the query
            Dim SqlReply = Await DLContext.DLAdjustmentLookupByCreatedByAsync(CreatedBy)

            ' did the search succeed
            If Not SqlReply.Success Then Return SqlReply.ToServerReplyContext

            ' create and add to the collection
            For Each SqlItem In SqlReply.ModelList

                ' The cast assumes every item in VmList is a DLAdjustmentViewModel, matched on
                ' TransID, or this throws InvalidCastException. When ClearList is
                ' True the check is skipped because the list was just emptied.
                If ClearList = False AndAlso Me.VmList.Any(Function(x)
                                                               Return DirectCast(x, DLAdjustmentViewModel).TransID = SqlItem.TransID
                                                           End Function) Then Continue For

                ' Each row is awaited in turn, so rows load one at a time in reply order.
                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SqlItem}, False).InitialiseDataloadAsync()

            Next

        End Using

        ' ok
        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByAuthorisedByAsync(AuthorisedBy As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then

            ' clear the current list
            Me.VmList.Clear()

        End If

        ' define a datacontext
        Using DLContext = New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)

            ' run the query
            Dim SqlReply = Await DLContext.DLAdjustmentLookupByAuthorisedByAsync(AuthorisedBy)

            ' did the search succeed
            If Not SqlReply.Success Then Return SqlReply.ToServerReplyContext

            ' create and add to the collection
            For Each SqlItem In SqlReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x)
                                                               Return DirectCast(x, DLAdjustmentViewModel).TransID = SqlItem.TransID
                                                           End Function) Then Continue For

                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SqlItem}, False).InitialiseDataloadAsync()

            Next

        End Using

        ' ok
        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then

            ' clear the current list
            Me.VmList.Clear()

        End If

        ' define a datacontext
        Using DLContext = New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)

            ' run the query
            Dim SqlReply = Await DLContext.DLAdjustmentLookupByVATCodeAsync(VATCode)

            ' did the search succeed
            If Not SqlReply.Success Then Return SqlReply.ToServerReplyContext

            ' create and add to the collection
            For Each SqlItem In SqlReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x)
                                                               Return DirectCast(x, DLAdjustmentViewModel).TransID = SqlItem.TransID
                                                           End Function) Then Continue For

                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SqlItem}, False).InitialiseDataloadAsync()

            Next

        End Using

        ' ok
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' The list is cleared only when the load succeeds and returns a model. On failure or no
    ''' match the current list is left as it was.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' load the selected account
        Dim SqlSource As ServerModelReplyContext(Of DLAdjustmentModel)

        ' define a datacontext and retrieve the contact
        SqlSource = Await New DataProxy.DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelAsync(ID)

        ' check for errors
        If SqlSource.Success AndAlso SqlSource.Model IsNot Nothing Then

            ' clear the list and add this item
            Me.VmList.Clear()

            Await New DLAdjustmentViewModel(Me, True, SqlSource.Model, Nothing, False).InitialiseDataloadAsync

            ' ok, now see if we need to raise dependancy events
            If Not Me.IsDependancyViewModel Then

                ' ok, this is a top level viewmodel, so load our lookups if we have any
                Me.LookupsLoaded = Await Me.LoadLookupsAsync

            End If

            'inform views that VMs have changed
            Me.RaisePropertyChanged("VmList")
            ' Both properties are raised because the filtered list comes from VmList.
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        ' A successful reply with no model still returns Success, so callers must also check
        ' Model.
        Return SqlSource

    End Function

End Class
