' Fetches event delegate records from the server, filtered by a single Guid key, and fills this
' collection with them. Each public method follows the same sequence: create an
' EventDelegateProxy, await the filtered call, and pass the reply to LoadList. Then, unless
' IsDependancyViewModel is set, it awaits LoadLookups and stores the result in LookupsLoaded. The
' reply itself is returned so callers can inspect it too.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class EventDelegateViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region " Helpers "

    ''' <summary>
    ''' Filters by VAT code; a new proxy instance is created on each call rather than held in a
    ''' field.
    ''' </summary>
    Public Async Function GetItemsByVATCode(ByVal VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim oPR As New EventDelegateProxy
        Dim oResult As ServerModelListReplyContext(Of EventDelegateModel) = Await oPR.GetEventDelegateByVATCodeAsync(VATCode, False)
        ' LoadList runs before lookups are fetched, so the collection is filled from the reply
        ' even when lookup loading is skipped.
        LoadList(oResult)
        ' A dependency view model skips lookup loading, which leaves LookupsLoaded unchanged.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return oResult
    End Function

    Public Async Function GetItemsByAdditionalInformationForm(ByVal AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim oPR As New EventDelegateProxy
        Dim oResult As ServerModelListReplyContext(Of EventDelegateModel) = Await oPR.GetEventDelegateByAdditionalInformationFormAsync(AdditionalInformationForm, False)
        LoadList(oResult)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return oResult
    End Function

    Public Async Function GetItemsByPupilID(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim oPR As New EventDelegateProxy
        Dim oResult As ServerModelListReplyContext(Of EventDelegateModel) = Await oPR.GetEventDelegateByPupilIDAsync(PupilID, False)
        LoadList(oResult)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return oResult
    End Function

    Public Async Function GetItemsByEventID(ByVal EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim oPR As New EventDelegateProxy
        Dim oResult As ServerModelListReplyContext(Of EventDelegateModel) = Await oPR.GetEventDelegateByEventIDAsync(EventID, False)
        LoadList(oResult)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return oResult
    End Function

    ''' <summary>
    ''' Follows the same sequence as the other helpers, keyed on the Booker Guid.
    ''' </summary>
    Public Async Function GetItemsByBooker(ByVal Booker As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim oPR As New EventDelegateProxy
        Dim oResult As ServerModelListReplyContext(Of EventDelegateModel) = Await oPR.GetEventDelegateByBookerAsync(Booker, False)
        LoadList(oResult)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return oResult
    End Function

#End Region

End Class
