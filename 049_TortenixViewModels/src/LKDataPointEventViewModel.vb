Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDataPointEventViewModel
    Inherits LKBaseViewModel
    Implements ILKDataPointEventViewModel

    Public Property LKDataPointEventModel() As LKDataPointEventModel Implements ILKDataPointEventViewModel.LKDataPointEventModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Guid.Empty
            Return LKDataPointEventModel.ID
        End Get
    End Property

    Public ReadOnly Property [DataPointEvent]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.DataPointEvent
        End Get
    End Property

    Public ReadOnly Property [DataPoint]() As Guid Implements ILKDataPointEventViewModel.DataPoint
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.DataPoint
        End Get
    End Property

    Public ReadOnly Property [DateTime]() As DateTime Implements ILKDataPointEventViewModel.DateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.DateTime
        End Get
    End Property

    Public ReadOnly Property [ContactID]() As Guid Implements ILKDataPointEventViewModel.ContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.ContactID
        End Get
    End Property

    Public ReadOnly Property [DataValue]() As Integer Implements ILKDataPointEventViewModel.DataValue
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.DataValue
        End Get
    End Property

    Public ReadOnly Property [DataXML]() As String Implements ILKDataPointEventViewModel.DataXML
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return Nothing
            Return LKDataPointEventModel.DataXML
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDataPointEventModel Is Nothing Then Return False
            Return LKDataPointEventModel.Archive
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
        Dim proxy = New DataPointEventProxy()
        Dim Result = Await proxy.DataPointEventLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKDataPointEventModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
