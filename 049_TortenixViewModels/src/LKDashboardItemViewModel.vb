Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDashboardItemViewModel
    Inherits LKBaseViewModel
    Implements ILKDashboardItemViewModel

    Public Property LKDashboardItemModel() As LKDashboardItemModel Implements ILKDashboardItemViewModel.LKDashboardItemModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Guid.Empty
            Return LKDashboardItemModel.ID
        End Get
    End Property

    Public ReadOnly Property [DashBoardItem]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.DashBoardItem
        End Get
    End Property

    Public ReadOnly Property [DashBoardItemDsc]() As String Implements ILKDashboardItemViewModel.DashBoardItemDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.DashBoardItemDsc
        End Get
    End Property

    Public ReadOnly Property [QueryID]() As Guid Implements ILKDashboardItemViewModel.QueryID
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.QueryID
        End Get
    End Property

    Public ReadOnly Property [XAxisOperator]() As Integer Implements ILKDashboardItemViewModel.XAxisOperator
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.XAxisOperator
        End Get
    End Property

    Public ReadOnly Property [XAxisColumn]() As String Implements ILKDashboardItemViewModel.XAxisColumn
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.XAxisColumn
        End Get
    End Property

    Public ReadOnly Property [YAxisOperator]() As Integer Implements ILKDashboardItemViewModel.YAxisOperator
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.YAxisOperator
        End Get
    End Property

    Public ReadOnly Property [YAxisColumn]() As String Implements ILKDashboardItemViewModel.YAxisColumn
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return Nothing
            Return LKDashboardItemModel.YAxisColumn
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDashboardItemModel Is Nothing Then Return False
            Return LKDashboardItemModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = DashBoardItemDsc
            Return Str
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
        Dim proxy = New DashboardItemProxy()
        Dim Result = Await proxy.DashboardItemLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKDashboardItemModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
