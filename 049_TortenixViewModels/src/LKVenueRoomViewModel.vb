' Wraps a single venue room record fetched from the server for data binding, exposing its ID,
' venue ID and room description, each with a caption and a visibility flag. Every value getter
' returns fixed design-time values when Bootstrapper reports design mode, and empty values while
' no model is loaded, so GetItem must complete before real data appears. Captions come first from
' a user label override and otherwise from EnsembleViewModel's text lookup with an English
' default. Visibility comes from a user code check keyed by the same field name as the caption.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVenueRoomViewModel
    Inherits LKBaseViewModel
    Implements ILKVenueRoomViewModel
    Public Sub New()
    End Sub


    ''' <summary>
    ''' The backing record for every value property; it stays Nothing until GetItem succeeds, and
    ''' the getters test for that instead of throwing.
    ''' </summary>
    Public Property LKVenueRoomModel As LKVenueRoomModel Implements ILKVenueRoomViewModel.LKVenueRoomModel

    'Overrides for the important things in this model.
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked before the model, so the designer never touches
            ' LKVenueRoomModel; both cases yield the same fixed GUID.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVenueRoomModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVenueRoomModel.ID
        End Get
    End Property


    'VenueRoom Properties
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim s = ""
            ' UserGetLabelDsc fills s through its argument and returns True when a user label
            ' exists; only then is s used, otherwise the shared text lookup supplies the default
            ' caption.
            If UserGetLabelDsc("VenueRoom", s) Then Return s
            Return EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
        End Get
    End Property
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            ' Only Invisible and unlisted enum values hide the field; ForceVisible and
            ' DefaultVisible both show it.
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'VenueID Properties
    Public ReadOnly Property VenueID As Guid Implements ILKVenueRoomViewModel.VenueID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVenueRoomModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVenueRoomModel.VenueId
        End Get
    End Property
    Public ReadOnly Property VenueID_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("VenueID", s) Then Return s
            Return EnsembleViewModel.GetTextString("VenueID", "Venue ID")
        End Get
    End Property
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'RoomDsc Properties
    Public ReadOnly Property RoomDsc As String Implements ILKVenueRoomViewModel.RoomDsc
        Get
            If Bootstrapper.isDesignMode Then Return "(RoomDsc Value)"
            If LKVenueRoomModel Is Nothing Then Return ""
            Return LKVenueRoomModel.RoomDsc
        End Get
    End Property
    Public ReadOnly Property RoomDsc_Label As String
        Get
            Dim s = ""
            If UserGetLabelDsc("RoomDsc", s) Then Return s
            Return EnsembleViewModel.GetTextString("RoomDsc", "Room")
        End Get
    End Property
    Public ReadOnly Property RoomDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RoomDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
                    ' Unlike the other fields, a default-visible room description is hidden when
                    ' empty, which includes when no model is loaded; ForceVisible still shows it
                    ' blank.
                    If RoomDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Abbrv = GetAbbrv()
            ' Falls back to an abbreviation derived from DisplayName when GetAbbrv yields an empty
            ' string.
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim n = GetDisplayName()
            Return n
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New VenueRoomProxy
        Dim reply = Await proxy.VenueRoomLookupItemAsync(ID, False)
        ' On failure the converted reply is returned and the current model is left as it was; on
        ' success the model is replaced and a new default ServerReplyContext is returned.
        If Not reply.Success Then Return reply.ToServerReplyContext
        LKVenueRoomModel = reply.Model
        Return New ServerReplyContext
    End Function

End Class
