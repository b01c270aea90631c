Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKVisionObservationQuestionResponseViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationQuestionResponseViewModel

    Public Property LKVisionObservationQuestionResponseModel() As LKVisionObservationQuestionResponseModel Implements ILKVisionObservationQuestionResponseViewModel.LKVisionObservationQuestionResponseModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Guid.Empty
            Return LKVisionObservationQuestionResponseModel.ID
        End Get
    End Property

    Public ReadOnly Property [VisionObservationQuestionResponse]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationQuestionResponseModel.VisionObservationQuestionResponse
        End Get
    End Property

    Public ReadOnly Property [VisionObservationCategoryResponse]() As Guid Implements ILKVisionObservationQuestionResponseViewModel.VisionObservationCategoryResponse
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationQuestionResponseModel.VisionObservationCategoryResponse
        End Get
    End Property

    Public ReadOnly Property [VisionObservationQuestion]() As Guid Implements ILKVisionObservationQuestionResponseViewModel.VisionObservationQuestion
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationQuestionResponseModel.VisionObservationQuestion
        End Get
    End Property

    Public ReadOnly Property [SelectedAnswer]() As Byte Implements ILKVisionObservationQuestionResponseViewModel.SelectedAnswer
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationQuestionResponseModel.SelectedAnswer
        End Get
    End Property

    Public ReadOnly Property [Notes]() As String Implements ILKVisionObservationQuestionResponseViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Nothing
            Return LKVisionObservationQuestionResponseModel.Notes
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return False
            Return LKVisionObservationQuestionResponseModel.Archive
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
        Dim proxy = New VisionObservationQuestionResponseProxy()
        Dim Result = Await proxy.VisionObservationQuestionResponseLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKVisionObservationQuestionResponseModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
