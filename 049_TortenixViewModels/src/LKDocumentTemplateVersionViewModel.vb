Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKDocumentTemplateVersionViewModel
    Inherits LKBaseViewModel
    Implements ILKDocumentTemplateVersionViewModel

    Public Property LKDocumentTemplateVersionModel() As LKDocumentTemplateVersionModel Implements ILKDocumentTemplateVersionViewModel.LKDocumentTemplateVersionModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Guid.Empty
            Return LKDocumentTemplateVersionModel.ID
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateVersion]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateVersionModel.DocumentTemplateVersion
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplate]() As Guid Implements ILKDocumentTemplateVersionViewModel.DocumentTemplate
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateVersionModel.DocumentTemplate
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateVersionNo]() As Integer Implements ILKDocumentTemplateVersionViewModel.DocumentTemplateVersionNo
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateVersionModel.DocumentTemplateVersionNo
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateVersionDateModified]() As Date Implements ILKDocumentTemplateVersionViewModel.DocumentTemplateVersionDateModified
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateVersionModel.DocumentTemplateVersionDateModified
        End Get
    End Property

    Public ReadOnly Property [DocumentTemplateImage]() As Byte() Implements ILKDocumentTemplateVersionViewModel.DocumentTemplateImage
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return Nothing
            Return LKDocumentTemplateVersionModel.DocumentTemplateImage
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKDocumentTemplateVersionModel Is Nothing Then Return False
            Return LKDocumentTemplateVersionModel.Archive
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
        Dim proxy = New DocumentTemplateVersionProxy()
        Dim Result = Await proxy.DocumentTemplateVersionLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKDocumentTemplateVersionModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
