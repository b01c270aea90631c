Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKEmailTemplateViewModel
    Inherits LKBaseViewModel
    Implements ILKEmailTemplateViewModel

    Public Property LKEmailTemplateModel() As LKEmailTemplateModel Implements ILKEmailTemplateViewModel.LKEmailTemplateModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return Guid.Empty
            Return LKEmailTemplateModel.ID
        End Get
    End Property

    Public ReadOnly Property [EmailTemplate]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return Nothing
            Return LKEmailTemplateModel.EmailTemplate
        End Get
    End Property

    Public ReadOnly Property [EmailTemplateDsc]() As String Implements ILKEmailTemplateViewModel.EmailTemplateDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return Nothing
            Return LKEmailTemplateModel.EmailTemplateDsc
        End Get
    End Property

    Public ReadOnly Property [EmailTemplateHTML]() As String Implements ILKEmailTemplateViewModel.EmailTemplateHTML
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return Nothing
            Return LKEmailTemplateModel.EmailTemplateHTML
        End Get
    End Property

    Public ReadOnly Property [EmailTemplatePlain]() As String Implements ILKEmailTemplateViewModel.EmailTemplatePlain
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return Nothing
            Return LKEmailTemplateModel.EmailTemplatePlain
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKEmailTemplateModel Is Nothing Then Return False
            Return LKEmailTemplateModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = EmailTemplateDsc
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
        Dim proxy = New EmailTemplateProxy()
        Dim Result = Await proxy.EmailTemplateLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKEmailTemplateModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
