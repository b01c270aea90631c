Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKProspectusItemViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusItemViewModel

    Public Property LKProspectusItemModel() As LKProspectusItemModel Implements ILKProspectusItemViewModel.LKProspectusItemModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Guid.Empty
            Return LKProspectusItemModel.ID
        End Get
    End Property

    Public ReadOnly Property [ProspectusItem]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.ProspectusItem
        End Get
    End Property

    Public ReadOnly Property [Prospectus]() As Guid Implements ILKProspectusItemViewModel.Prospectus
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.Prospectus
        End Get
    End Property

    Public ReadOnly Property [StartDateOption]() As Byte Implements ILKProspectusItemViewModel.StartDateOption
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.StartDateOption
        End Get
    End Property

    Public ReadOnly Property [HireAvailable]() As Boolean Implements ILKProspectusItemViewModel.HireAvailable
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.HireAvailable
        End Get
    End Property

    Public ReadOnly Property [AdditionalInformationForm]() As Guid? Implements ILKProspectusItemViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property [InstrumentInformationForm]() As Guid? Implements ILKProspectusItemViewModel.InstrumentInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.InstrumentInformationForm
        End Get
    End Property

    Public ReadOnly Property [RequestCurrentLevel]() As Boolean Implements ILKProspectusItemViewModel.RequestCurrentLevel
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.RequestCurrentLevel
        End Get
    End Property

    Public ReadOnly Property [TeacherID]() As Guid? Implements ILKProspectusItemViewModel.TeacherID
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return Nothing
            Return LKProspectusItemModel.TeacherID
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemModel Is Nothing Then Return False
            Return LKProspectusItemModel.Archive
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
        Dim proxy = New ProspectusItemProxy()
        Dim Result = Await proxy.ProspectusItemLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKProspectusItemModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
