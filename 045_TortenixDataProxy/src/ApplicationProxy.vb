' Exposes server endpoints under the "Application" route as typed async calls. Each query method
' packs its arguments into a query string and passes it, with a route, to the inherited GetAsync
' or GetListAsync, returning the reply context as is. The update methods send models through
' UpdateAsync or UpdateListAsync and call AcceptAllChanges only when the reply reports success.
' Every method takes an optional UseMaster flag that is passed through untouched.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ApplicationProxy
  Inherits TortenixBaseProxy

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Runs the base constructor first, then stores the key on the inherited APIKey property. The
  ''' parameterless constructor sets no key here.
  ''' </summary>
  Public Sub New(APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub

#Region "Class Members"
  Public Async Function CheckForDuplicateApplicationAsync(ContactID As Guid, PupilID As Guid, ActivityID As Guid, PupilFirstName As String, PupilLastName As String, ServiceCategory As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Application_CheckForDuplicateApplicationModel))
    ' Only the two name strings are escaped, and Nothing becomes an empty value first. For
    ' example, "Ann Marie" is sent as "Ann%20Marie". Guids and integers are formatted directly,
    ' since their text needs no escaping.
    Dim ContextPara = String.Format("ContactID={0}&PupilID={1}&ActivityID={2}&PupilFirstName={3}&PupilLastName={4}&ServiceCategory={5}", ContactID, PupilID, ActivityID, Uri.EscapeDataString(If(PupilFirstName, "")), Uri.EscapeDataString(If(PupilLastName, "")), ServiceCategory)

    ' The route is "Application/CheckForDuplicateApplicationAsync", and the reply is a list
    ' context even when at most one match is expected.
    Return Await GetListAsync(Of Application_CheckForDuplicateApplicationModel)(String.Format("Application/{0}", "CheckForDuplicateApplicationAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function SelectPupilsByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Application_SelectPupilsByDebtorModel))
    Dim ContextPara = String.Format("Debtor={0}", Debtor)

    Return Await GetListAsync(Of Application_SelectPupilsByDebtorModel)(String.Format("Application/{0}", "SelectPupilsByDebtorAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    ' String.Format writes the Boolean as "True" or "False". Offset and Take pass through
    ' unchecked for paging.
    Dim ContextPara = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationListAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationAsync(ApplicationID As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ApplicationModel))
    ' The dependants mask is sent as a plain integer, so callers combine its flags before the
    ' call.
    Dim ContextPara = String.Format("ApplicationID={0}&ApplicationDependantsMask={1}", ApplicationID, ApplicationDependantsMask)

    ' Unlike the other queries, this uses the bare "Application" route and GetAsync, so it returns
    ' a single-model reply rather than a list.
    Return Await GetAsync(Of ApplicationModel)("Application", ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' This and the following GetApplicationBy methods differ only in the key name and the route
  ''' suffix. Each returns a list of applications.
  ''' </summary>
  Public Async Function GetApplicationByCardScheduleAsync(CardSchedule As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ContextPara = String.Format("CardSchedule={0}&ApplicationDependantsMask={1}", CardSchedule, ApplicationDependantsMask)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationByCardScheduleAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationByInterestSourceAsync(InterestSource As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ContextPara = String.Format("InterestSource={0}&ApplicationDependantsMask={1}", InterestSource, ApplicationDependantsMask)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationByInterestSourceAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationByCardTransactionAsync(CardTransaction As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ContextPara = String.Format("CardTransaction={0}&ApplicationDependantsMask={1}", CardTransaction, ApplicationDependantsMask)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationByCardTransactionAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationByInvoiceTransIDAsync(InvoiceTransID As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ContextPara = String.Format("InvoiceTransID={0}&ApplicationDependantsMask={1}", InvoiceTransID, ApplicationDependantsMask)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationByInvoiceTransIDAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetApplicationByPaymentTransactionAsync(PaymentTransaction As Guid, ApplicationDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ContextPara = String.Format("PaymentTransaction={0}&ApplicationDependantsMask={1}", PaymentTransaction, ApplicationDependantsMask)

    Return Await GetListAsync(Of ApplicationModel)(String.Format("Application/{0}", "GetApplicationByPaymentTransactionAsync"), ContextPara, UseMaster).ConfigureAwait(False)
  End Function

  Async Function UpdateApplicationAsync(ApplicationModel As ApplicationModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim Reply = Await UpdateAsync("Application", ApplicationModel, UseMaster).ConfigureAwait(False)

    ' Changes are accepted only on success. After a failed update the model still reports its
    ' pending edits, so it can be resent.
    If Reply.Success Then
      ApplicationModel.AcceptAllChanges()
    End If

    Return Reply
  End Function

  Async Function UpdateApplicationListAsync(ApplicationModels As List(Of ApplicationModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    ' An empty list returns a new ServerReplyContext without calling the server. Its Success value
    ' is whatever that type defaults to.
    If ApplicationModels.Count <= 0 Then
      Return New ServerReplyContext()
    End If

    ' Only added, modified or deleted models are sent. If none qualify, an empty list still goes
    ' to UpdateListAsync.
    Dim Contacts = ApplicationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
    Dim Reply = Await UpdateListAsync("Application", Contacts, UseMaster).ConfigureAwait(False)

    If Reply.Success Then
      ' Only the models that were sent have their changes accepted. Unchanged models in the input
      ' are left as they were.
      For Each Application In Contacts
        Application.AcceptAllChanges()
      Next
    End If

    Return Reply
  End Function

#End Region

End Class
