Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKProspectusVenueViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusVenueViewModel

    Public Property LKProspectusVenueModel() As LKProspectusVenueModel Implements ILKProspectusVenueViewModel.LKProspectusVenueModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusVenueModel Is Nothing Then Return Guid.Empty
            Return LKProspectusVenueModel.ID
        End Get
    End Property

    Public ReadOnly Property [ProspectusVenue]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusVenueModel Is Nothing Then Return Nothing
            Return LKProspectusVenueModel.ProspectusVenue
        End Get
    End Property

    Public ReadOnly Property [Prospectus]() As Guid Implements ILKProspectusVenueViewModel.Prospectus
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusVenueModel Is Nothing Then Return Nothing
            Return LKProspectusVenueModel.Prospectus
        End Get
    End Property

    Public ReadOnly Property [VenueID]() As Guid Implements ILKProspectusVenueViewModel.VenueID
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusVenueModel Is Nothing Then Return Nothing
            Return LKProspectusVenueModel.VenueID
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusVenueModel Is Nothing Then Return False
            Return LKProspectusVenueModel.Archive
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
        Dim proxy = New ProspectusVenueProxy()
        Dim Result = Await proxy.ProspectusVenueLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKProspectusVenueModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class
