' Loads lookup-level tuition applicant records through a TuitionApplicantProxy, filtered by one
' key per method: progressed-from, transferred-from, VAT code or status. Each method runs the same
' sequence. It optionally clears VmList, asks the proxy for the matching models, then wraps each
' LKTuitionApplicantModel in a TuitionApplicantViewModel owned by this collection and awaits its
' initial data load. A failed reply is converted and returned at once, while success yields a new
' ServerReplyContext.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

#Region "Lookups"


    ''' <summary>
    ''' With ClearList False, existing VmList entries stay, and a returned model whose Id already
    ''' appears there is skipped, so overlapping calls keep one view model per Id.
    ''' </summary>
    Public Async Function GetLookupByProgressedFromAsync(ProgressedFrom As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' Using disposes the proxy on every path, including the early return of a failed reply.
        Using prox As New TuitionApplicantProxy(UseMaster)
            Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await prox.TuitionApplicantLookupByProgressedFromAsync(ProgressedFrom)

            If sr.Success Then
                For Each m As LKTuitionApplicantModel In sr.ModelList
                    ' Don't add twice
                    If ClearList = False AndAlso VmList.Any(Function(pavm) pavm.Id = m.Id) Then
                        Continue For
                    End If

                    ' The view model gets this collection as its first argument and the model
                    ' wrapped in an LKTuitionApplicantViewModel, with the middle arguments fixed
                    ' as True and Nothing.
                    Dim vm As New TuitionApplicantViewModel(Me, True, Nothing,
                                                            New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = m})
                    ' Each load is awaited before the next model is handled, so view models are
                    ' initialised one at a time in reply order.
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                ' A failure returns before any view model is built, but if ClearList was True,
                ' VmList has already been emptied.
                Return sr.ToServerReplyContext()
            End If
        End Using

        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Follows the progressed-from lookup step for step, keyed on the transferred-from Guid.
    ''' </summary>
    Public Async Function GetLookupByTransferedFromAsync(TransferedFrom As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using prox As New TuitionApplicantProxy(UseMaster)
            Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await prox.TuitionApplicantLookupByTransferedFromAsync(TransferedFrom)

            If sr.Success Then
                For Each m As LKTuitionApplicantModel In sr.ModelList
                    ' Don't add twice
                    If ClearList = False AndAlso VmList.Any(Function(pavm) pavm.Id = m.Id) Then
                        Continue For
                    End If

                    Dim vm As New TuitionApplicantViewModel(Me, True, Nothing,
                                                            New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = m})
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return sr.ToServerReplyContext()
            End If
        End Using

        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Follows the progressed-from lookup step for step, keyed on the VAT code Guid.
    ''' </summary>
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using prox As New TuitionApplicantProxy(UseMaster)
            Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await prox.TuitionApplicantLookupByVATCodeAsync(VATCode)

            If sr.Success Then
                For Each m As LKTuitionApplicantModel In sr.ModelList
                    ' Don't add twice
                    If ClearList = False AndAlso VmList.Any(Function(pavm) pavm.Id = m.Id) Then
                        Continue For
                    End If

                    Dim vm As New TuitionApplicantViewModel(Me, True, Nothing,
                                                            New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = m})
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return sr.ToServerReplyContext()
            End If
        End Using

        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Status is a String key, and with ClearList False the returned models are not compared by Id
    ''' against entries already in VmList.
    ''' </summary>
    Public Async Function GetLookupByStatusAsync(Status As String, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using prox As New TuitionApplicantProxy(UseMaster)
            Dim sr As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await prox.TuitionApplicantLookupByStatusAsync(Status)

            If sr.Success Then
                For Each m As LKTuitionApplicantModel In sr.ModelList
                    Dim vm As New TuitionApplicantViewModel(Me, True, Nothing,
                                                            New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = m})
                    Await vm.InitialiseDataloadAsync()
                Next
            Else
                Return sr.ToServerReplyContext()
            End If
        End Using

        ' Success returns a default ServerReplyContext rather than the proxy reply, so callers get
        ' no model list back from this method.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
