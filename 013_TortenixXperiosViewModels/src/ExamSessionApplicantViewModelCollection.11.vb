' Loads exam session applicant lookup rows from the server, filtered by invoice transaction ID or
' by exam centre, and wraps each row in a view model created with this collection as its parent.
' Both methods follow one path: optionally clear VmList, query a proxy opened with UseMaster, then
' build and initialise a view model per returned lookup model. With ClearList false, rows whose
' ExamSessionApplicant already matches an entry in VmList are skipped.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Models


Partial Public Class ExamSessionApplicantViewModelCollection

    ''' <summary>
    ''' get lookup by invoice
    ''' </summary>
    Public Async Function GetLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Clearing happens before the server call, so a failed reply still leaves the list empty.
        If ClearList Then

            VmList.Clear()

        End If

        Using ExamSessionApplicantProxy As New DataProxy.ExamSessionApplicantProxy(UseMaster, False)


            Dim serverReply = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByInvoiceTransIDAsync(InvoiceTransID)

            If Not serverReply.Success Then

                ' On failure the server's own reply is passed back, and no view models are built.
                Return serverReply.ToServerReplyContext

            Else
                For Each ModelItem In serverReply.ModelList

                    Dim LKModelItem As LKExamSessionApplicantModel = ModelItem

                    ' When ClearList is true every row is taken without the duplicate scan;
                    ' otherwise a row is skipped if any existing view model has the same
                    ' ExamSessionApplicant.
                    If ClearList OrElse VmList.Any(Function(x As ExamSessionApplicantViewModel) x.ExamSessionApplicant = LKModelItem.ExamSessionApplicant) = False Then


                        Await New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = LKModelItem}, False).InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        ' Success is reported as a new default ServerReplyContext rather than the server reply.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' get lookup by exam centre
    ''' </summary>
    Public Async Function GetLookupByExamCentreAsync(ByVal ExamCentre As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then

            VmList.Clear()

        End If

        Using ExamSessionApplicantProxy As New DataProxy.ExamSessionApplicantProxy(UseMaster, False)


            Dim serverReply = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByExamCentreAsync(ExamCentre)

            If Not serverReply.Success Then

                Return serverReply.ToServerReplyContext

            Else
                For Each ModelItem In serverReply.ModelList

                    Dim LKModelItem As LKExamSessionApplicantModel = ModelItem

                    ' Uses the same duplicate rule as the invoice lookup.
                    If ClearList OrElse VmList.Any(Function(x As ExamSessionApplicantViewModel) x.ExamSessionApplicant = LKModelItem.ExamSessionApplicant) = False Then


                        Await New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = LKModelItem}, False).InitialiseDataloadAsync

                    End If

                Next

            End If

        End Using

        Return New ServerReplyContext

    End Function

End Class
