Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKMarketingListItemViewModel
    Inherits LKBaseViewModel
    Implements ILKMarketingListItemViewModel

    Public Property LKMarketingListItemModel() As LKMarketingListItemModel Implements ILKMarketingListItemViewModel.LKMarketingListItemModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListItemModel Is Nothing Then Return Guid.Empty
            Return LKMarketingListItemModel.ID
        End Get
    End Property

    Public ReadOnly Property [MarketingListItem]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListItemModel Is Nothing Then Return Nothing
            Return LKMarketingListItemModel.MarketingListItem
        End Get
    End Property

    Public ReadOnly Property [MarketingList]() As Guid Implements ILKMarketingListItemViewModel.MarketingList
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListItemModel Is Nothing Then Return Nothing
            Return LKMarketingListItemModel.MarketingList
        End Get
    End Property

    Public ReadOnly Property [ContactID]() As Guid Implements ILKMarketingListItemViewModel.ContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListItemModel Is Nothing Then Return Nothing
            Return LKMarketingListItemModel.ContactID
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKMarketingListItemModel Is Nothing Then Return False
            Return LKMarketingListItemModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Str As String = GetAbbrv()
            If Str = "" Then Str = CoreFunctions.GetAbbreviation(DisplayName)
            Return Str
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New MarketingListItemProxy()
        Dim Result = Await proxy.MarketingListItemLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKMarketingListItemModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
