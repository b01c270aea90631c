Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKProspectusItemLanguageViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusItemLanguageViewModel

    Public Property LKProspectusItemLanguageModel() As LKProspectusItemLanguageModel Implements ILKProspectusItemLanguageViewModel.LKProspectusItemLanguageModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Guid.Empty
            Return LKProspectusItemLanguageModel.ID
        End Get
    End Property

    Public ReadOnly Property [ProspectusItemLanguage]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.ProspectusItemLanguage
        End Get
    End Property

    Public ReadOnly Property [ProspectusItem]() As Guid Implements ILKProspectusItemLanguageViewModel.ProspectusItem
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.ProspectusItem
        End Get
    End Property

    Public ReadOnly Property [Language]() As Guid Implements ILKProspectusItemLanguageViewModel.Language
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.Language
        End Get
    End Property

    Public ReadOnly Property [Title]() As String Implements ILKProspectusItemLanguageViewModel.Title
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.Title
        End Get
    End Property

    Public ReadOnly Property [DescriptionDetail]() As String Implements ILKProspectusItemLanguageViewModel.DescriptionDetail
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.DescriptionDetail
        End Get
    End Property

    Public ReadOnly Property [PriceDetail]() As String Implements ILKProspectusItemLanguageViewModel.PriceDetail
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return Nothing
            Return LKProspectusItemLanguageModel.PriceDetail
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusItemLanguageModel Is Nothing Then Return False
            Return LKProspectusItemLanguageModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = Title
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
        Dim proxy = New ProspectusItemLanguageProxy()
        Dim Result = Await proxy.ProspectusItemLanguageLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKProspectusItemLanguageModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
