' Loads exam session applicants into this collection by one of four keys: bursary, booker, debtor
' or discount code. Each loader optionally empties VmList and opens an ExamSessionApplicantProxy
' with the collection's UseMaster setting. It then awaits the matching lookup and returns early
' with the converted failure if the lookup did not succeed. Otherwise each returned lookup model
' is wrapped, handed to a new ExamSessionApplicantViewModel parented to this collection, and
' initialised before the next one.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionApplicantViewModelCollection

#Region "Lookup By X Data-Loader Functions"

    ''' <summary>
    ''' Pass ClearList False to merge results into what VmList already holds; rows whose
    ''' ExamSessionApplicant matches an existing item are then skipped.
    ''' </summary>
    Public Async Function GetLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed lookup with ClearList True leaves
        ' VmList empty rather than unchanged.
        If ClearList Then VmList.Clear()

        ' The Using block disposes the proxy on every exit, including the early failure return
        ' below.
        Using P As New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim M = Await P.ExamSessionApplicantLookupByBursary2Async(Bursary2)
            If Not M.Success Then
                Return M.ToServerReplyContext
            End If

            ' Items are initialised one at a time in reply order; for example with ClearList
            ' False, VmList holding applicant A and a reply of A and B, only B gets a new view
            ' model.
            For Each X In M.ModelList

                'if already in list skip adding again
                If Not ClearList AndAlso (VmList.Any(Function(Y) DirectCast(Y, ExamSessionApplicantViewModel).ExamSessionApplicant = X.ExamSessionApplicant)) Then Continue For

                'Create the item viewmodel
                Dim I As New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel() With {.LKExamSessionApplicantModel = X}, False) : Await I.InitialiseDataloadAsync

            Next
        End Using

        ' A freshly constructed ServerReplyContext is the success result; nothing from M is
        ' carried into it.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same flow as the bursary loader, keyed on booker.
    ''' </summary>
    Public Async Function GetLookupByBookerAsync(ByVal Booker As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using P As New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim M = Await P.ExamSessionApplicantLookupByBookerAsync(Booker)
            If Not M.Success Then
                Return M.ToServerReplyContext
            End If

            For Each X In M.ModelList

                'if already in list skip adding again
                If Not ClearList AndAlso (VmList.Any(Function(Y) DirectCast(Y, ExamSessionApplicantViewModel).ExamSessionApplicant = X.ExamSessionApplicant)) Then Continue For

                'Create the item viewmodel
                Dim I As New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel() With {.LKExamSessionApplicantModel = X}, False) : Await I.InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same flow again, keyed on debtor.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(ByVal Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using P As New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim M = Await P.ExamSessionApplicantLookupByDebtorAsync(Debtor)
            If Not M.Success Then
                Return M.ToServerReplyContext
            End If

            For Each X In M.ModelList

                'if already in list skip adding again
                If Not ClearList AndAlso (VmList.Any(Function(Y) DirectCast(Y, ExamSessionApplicantViewModel).ExamSessionApplicant = X.ExamSessionApplicant)) Then Continue For

                'Create the item viewmodel
                Dim I As New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel() With {.LKExamSessionApplicantModel = X}, False) : Await I.InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Same flow keyed on discount code ID; an empty ModelList still returns success with no items
    ''' added.
    ''' </summary>
    Public Async Function GetLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using P As New ExamSessionApplicantProxy(Me.UseMaster, False)

            Dim M = Await P.ExamSessionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID)
            If Not M.Success Then
                Return M.ToServerReplyContext
            End If

            For Each X In M.ModelList

                'if already in list skip adding again
                If Not ClearList AndAlso (VmList.Any(Function(Y) DirectCast(Y, ExamSessionApplicantViewModel).ExamSessionApplicant = X.ExamSessionApplicant)) Then Continue For

                'Create the item viewmodel
                Dim I As New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel() With {.LKExamSessionApplicantModel = X}, False) : Await I.InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext

    End Function

#End Region

End Class
