Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " Public Functions GetItemsBy "

  ''' <summary>
  ''' Get all items for a specified bursary 2
  ''' </summary>
  Public Async Function GetItemsByBursary2(ByVal Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

    Dim Proxy As StudyMemberProxy
    Dim ReplyContext As ServerModelListReplyContext(Of StudyMemberModel)

    'Use the proxy to get the items
    Proxy = New StudyMemberProxy
    ' Each call creates its own proxy, so concurrent searches never share a proxy instance.
    ReplyContext = Await Proxy.GetStudyMemberByBursary2Async(Bursary2, False)

    'Load the collection with the results of the async call
    Me.LoadList(ReplyContext)

    ' Dependency view models skip this because another view supplies the lookup lists;
    ' LookupsLoaded then keeps whatever value it already had.
    If Me.IsDependancyViewModel = False Then
      ' Lookups are awaited only after LoadList, so the list is filled first and the caller's
      ' await covers both steps.
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    ' The raw reply is returned as well, so the caller can inspect the server's result, not just
    ' the loaded list.
    Return ReplyContext

  End Function

  ''' <summary>
  ''' Same steps as GetItemsByBursary2, keyed on a previous enrolment.
  ''' </summary>
  Public Async Function GetItemsByPreviousStudyMember(ByVal PreviousStudyMember As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

    Dim Proxy As StudyMemberProxy
    Dim ReplyContext As ServerModelListReplyContext(Of StudyMemberModel)

    'Use the proxy to get the items
    Proxy = New StudyMemberProxy
    ReplyContext = Await Proxy.GetStudyMemberByPreviousStudyMemberAsync(PreviousStudyMember, False)

    'Load the collection with the results of the async call
    Me.LoadList(ReplyContext)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ReplyContext

  End Function

  ''' <summary>
  ''' Same steps, keyed on a study group.
  ''' </summary>
  Public Async Function GetItemsByStudy(ByVal Study As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

    Dim Proxy As StudyMemberProxy
    Dim ReplyContext As ServerModelListReplyContext(Of StudyMemberModel)

    'Use the proxy to get the items
    Proxy = New StudyMemberProxy
    ReplyContext = Await Proxy.GetStudyMemberByStudyAsync(Study, False)

    'Load the collection with the results of the async call
    Me.LoadList(ReplyContext)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ReplyContext

  End Function

  ''' <summary>
  ''' Same steps, keyed on an invoice transaction.
  ''' </summary>
  Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

    Dim Proxy As StudyMemberProxy
    Dim ReplyContext As ServerModelListReplyContext(Of StudyMemberModel)

    'Use the proxy to get the items
    Proxy = New StudyMemberProxy
    ReplyContext = Await Proxy.GetStudyMemberByInvoiceTransIDAsync(InvoiceTransID, False)

    'Load the collection with the results of the async call
    Me.LoadList(ReplyContext)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ReplyContext

  End Function

  ''' <summary>
  ''' Same steps, keyed on the paying debtor.
  ''' </summary>
  Public Async Function GetItemsByDebtor(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

    Dim Proxy As StudyMemberProxy
    Dim ReplyContext As ServerModelListReplyContext(Of StudyMemberModel)

    'Use the proxy to get the items
    Proxy = New StudyMemberProxy
    ReplyContext = Await Proxy.GetStudyMemberByDebtorAsync(Debtor, False)

    'Load the collection with the results of the async call
    Me.LoadList(ReplyContext)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookups
    End If

    Return ReplyContext

  End Function

#End Region

End Class
