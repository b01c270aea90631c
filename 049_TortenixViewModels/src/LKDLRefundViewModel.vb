Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDLRefundViewModel
    Inherits LKBaseViewModel
    Implements ILKDLRefundViewModel

    Public Property LKDLRefundModel() As LKDLRefundModel Implements ILKDLRefundViewModel.LKDLRefundModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Guid.Empty
            Return LKDLRefundModel.ID
        End Get
    End Property

    Public ReadOnly Property [TransID]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.TransID
        End Get
    End Property

    Public ReadOnly Property [TransNo]() As Integer Implements ILKDLRefundViewModel.TransNo
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.TransNo
        End Get
    End Property

    Public ReadOnly Property [TransDate]() As Date Implements ILKDLRefundViewModel.TransDate
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.TransDate
        End Get
    End Property

    Public ReadOnly Property [TransValue]() As Decimal Implements ILKDLRefundViewModel.TransValue
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.TransValue
        End Get
    End Property

    Public ReadOnly Property [Narrative]() As String Implements ILKDLRefundViewModel.Narrative
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.Narrative
        End Get
    End Property

    Public ReadOnly Property [Debtor]() As Guid Implements ILKDLRefundViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.Debtor
        End Get
    End Property

    Public ReadOnly Property [InvoiceTransID]() As Guid Implements ILKDLRefundViewModel.InvoiceTransID
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property [Status]() As String Implements ILKDLRefundViewModel.Status
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.Status
        End Get
    End Property

    Public ReadOnly Property [CreatedBy]() As Guid Implements ILKDLRefundViewModel.CreatedBy
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.CreatedBy
        End Get
    End Property

    Public ReadOnly Property [AuthorisedDate]() As Date? Implements ILKDLRefundViewModel.AuthorisedDate
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.AuthorisedDate
        End Get
    End Property

    Public ReadOnly Property [AuthorisedBy]() As Guid? Implements ILKDLRefundViewModel.AuthorisedBy
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return Nothing
            Return LKDLRefundModel.AuthorisedBy
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDLRefundModel Is Nothing Then Return False
            Return LKDLRefundModel.Archive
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
        Dim proxy = New DLRefundProxy()
        Dim Result = Await proxy.DLRefundLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKDLRefundModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
