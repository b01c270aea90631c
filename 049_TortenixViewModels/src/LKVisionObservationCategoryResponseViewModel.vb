Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKVisionObservationCategoryResponseViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationCategoryResponseViewModel

    Public Property LKVisionObservationCategoryResponseModel() As LKVisionObservationCategoryResponseModel Implements ILKVisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return Guid.Empty
            Return LKVisionObservationCategoryResponseModel.ID
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategoryResponse]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryResponseModel.VisionObservationCategoryResponse
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategory]() As Guid Implements ILKVisionObservationCategoryResponseViewModel.VisionObservationCategory
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryResponseModel.VisionObservationCategory
        End Get
    End Property

    Public ReadOnly Property [VisionObservationSectionResponse]() As Guid? Implements ILKVisionObservationCategoryResponseViewModel.VisionObservationSectionResponse
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryResponseModel.VisionObservationSectionResponse
        End Get
    End Property

    Public ReadOnly Property [NoOfQuestionsAnswered]() As Byte Implements ILKVisionObservationCategoryResponseViewModel.NoOfQuestionsAnswered
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationCategoryResponseModel.NoOfQuestionsAnswered
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then Return False
            Return LKVisionObservationCategoryResponseModel.Archive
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
        Dim proxy = New VisionObservationCategoryResponseProxy()
        Dim Result = Await proxy.VisionObservationCategoryResponseLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKVisionObservationCategoryResponseModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
