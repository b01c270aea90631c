Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' The lookup row of one refund line, as DLRefundLineViewModel reads it when no model is loaded
''' and DLRefundLineViewModelCollection refreshes it after a save.
''' </summary>
Public Class LKDLRefundLineViewModel
    Inherits LKBaseViewModel

    Public Property LKDLRefundLineModel() As LKDLRefundLineModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Guid.Empty
            Return LKDLRefundLineModel.ID
        End Get
    End Property

    Public ReadOnly Property TransLineID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.TransLineID
        End Get
    End Property

    Public ReadOnly Property TransID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.TransID
        End Get
    End Property

    Public ReadOnly Property RefundType() As Byte
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.RefundType
        End Get
    End Property

    Public ReadOnly Property CardTransaction() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.CardTransaction
        End Get
    End Property

    Public ReadOnly Property ManualRef() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.ManualRef
        End Get
    End Property

    Public ReadOnly Property TransValue() As Decimal
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return Nothing
            Return LKDLRefundLineModel.TransValue
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundLineModel Is Nothing Then Return False
            Return LKDLRefundLineModel.Archive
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

End Class
