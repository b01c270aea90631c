Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKActivitySectionViewModel
    Inherits LKBaseViewModel
    Implements ILKActivitySectionViewModel

    Public Property LKActivitySectionModel() As LKActivitySectionModel Implements ILKActivitySectionViewModel.LKActivitySectionModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return Guid.Empty
            Return LKActivitySectionModel.ID
        End Get
    End Property

    Public ReadOnly Property [ActivitySection]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return Nothing
            Return LKActivitySectionModel.ActivitySection
        End Get
    End Property

    Public ReadOnly Property [ActivitySectionDsc]() As String Implements ILKActivitySectionViewModel.ActivitySectionDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return Nothing
            Return LKActivitySectionModel.ActivitySectionDsc
        End Get
    End Property

    Public ReadOnly Property [ActivitySectionNarrative]() As String Implements ILKActivitySectionViewModel.ActivitySectionNarrative
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return Nothing
            Return LKActivitySectionModel.ActivitySectionNarrative
        End Get
    End Property

    Public ReadOnly Property [ImageExists]() As Boolean Implements ILKActivitySectionViewModel.ImageExists
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return Nothing
            Return LKActivitySectionModel.ImageExists
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKActivitySectionModel Is Nothing Then Return False
            Return LKActivitySectionModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = ActivitySectionDsc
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
        Dim proxy = New ActivitySectionProxy()
        Dim Result = Await proxy.ActivitySectionLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKActivitySectionModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
