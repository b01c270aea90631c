' Reads and writes study payment records through a remote service, using the request helpers
' inherited from TortenixBaseProxy. Each read method formats its inputs into a query string and
' passes it, with a route and the UseMaster flag, to the inherited GetListAsync or GetAsync,
' returning that reply as is. The two update methods send models through UpdateAsync or
' UpdateListAsync and, only when the reply reports success, call AcceptAllChanges on the models
' that were sent, so failed saves leave their change state intact.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Public Class StudyPaymentProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so APIKey keeps whatever value the base class gives it.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetStudyPaymentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer,
                                                   Optional UseMaster As Boolean = False) _
        As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        ' Booleans format as True or False, so IncludeArchive True, Offset 20 and Take 10 give
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim args = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentListAsync",
                                                           args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyPaymentAsync(StudyPayment As Guid,
                                               Optional UseMaster As Boolean = False) _
        As Task(Of ServerModelReplyContext(Of StudyPaymentModel))

        ' A Guid formats as hex digits and hyphens, so it goes into the query string without
        ' escaping; the other Guid lookups below rely on the same format.
        Dim args = String.Format("StudyPayment={0}", StudyPayment)

        ' Single-record reads use the bare "StudyPayment" route, unlike the list routes that name
        ' a method.
        Return Await Me.GetAsync(Of StudyPaymentModel)("StudyPayment",
                                           args, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetStudyPaymentByCardScheduleAsync(CardSchedule As Guid,
                                                             Optional UseMaster As Boolean = False) _
        As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        Dim args = String.Format("CardSchedule={0}", CardSchedule)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByCardScheduleAsync", args, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetStudyPaymentByCardTransactionAsync(CardTransaction As Guid,
                                                             Optional UseMaster As Boolean = False) _
          As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        Dim args = String.Format("CardTransaction={0}", CardTransaction)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByCardTransactionAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyPaymentByStudyMemberAsync(StudyMember As Guid,
                                                         Optional UseMaster As Boolean = False) _
          As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        Dim args = String.Format("StudyMember={0}", StudyMember)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByStudyMemberAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyPaymentByInvoiceTransIDAsync(InvoiceTransID As Guid,
                                                         Optional UseMaster As Boolean = False) _
      As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        Dim args = String.Format("InvoiceTransID={0}", InvoiceTransID)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByInvoiceTransIDAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyPaymentByPaymentTransactionAsync(PaymentTransaction As Guid,
                                                         Optional UseMaster As Boolean = False) _
      As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        Dim args = String.Format("PaymentTransaction={0}", PaymentTransaction)

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByPaymentTransactionAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyPaymentByPaymentTransactionRefAsync(PaymentTransactionRef As String,
                                                         Optional UseMaster As Boolean = False) _
      As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))

        ' Unlike the Guid lookups, this value is free text: Nothing becomes an empty string, and
        ' escaping keeps characters such as & or = from splitting the query, so "A&B" is sent as
        ' "A%26B".
        Dim args = String.Format("PaymentTransactionRef={0}", Uri.EscapeDataString(If(PaymentTransactionRef, "")))

        Return Await Me.GetListAsync(Of StudyPaymentModel)("StudyPayment/GetStudyPaymentByPaymentTransactionRefAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateStudyPaymentAsync(StudyPaymentModel As StudyPaymentModel,
                                                 Optional UseMaster As Boolean = False) _
        As Task(Of ServerReplyContext)

        ' Updates go to the same bare "StudyPayment" route used by the single-record read.
        Dim cmd = Await Me.UpdateAsync("StudyPayment", StudyPaymentModel, UseMaster).ConfigureAwait(False)

        If cmd.Success Then
            ' Changes are accepted only after the server confirms, so a failed save leaves the
            ' model marked as changed and it can be sent again.
            StudyPaymentModel.AcceptAllChanges()
        End If
        Return cmd
    End Function

    Public Async Function UpdateStudyPaymentListAsync(StudyPaymentModels As List(Of StudyPaymentModel),
                                              Optional UseMaster As Boolean = False) _
        As Task(Of ServerReplyContext)

        ' The count check looks at the input list, so a non-empty list whose items are all
        ' unchanged still reaches UpdateListAsync, with an empty filtered list.
        If StudyPaymentModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; unchanged ones are left out of the
            ' request.
            Dim List = StudyPaymentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim cmd = Await Me.UpdateListAsync("StudyPayment", List, UseMaster).ConfigureAwait(False)

            If cmd.Success Then
                ' Only the models that were sent have their changes accepted; unchanged items in
                ' the input list are not touched.
                For Each item In List
                    item.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            ' An empty input list makes no server call and returns a newly created reply instead.
            Return New ServerReplyContext
        End If
    End Function
End Class
