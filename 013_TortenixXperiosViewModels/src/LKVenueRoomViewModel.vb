Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVenueRoomViewModel
    Inherits LKBaseViewModel
    Implements ILKVenueRoomViewModel

    Public Property LKVenueRoomModel() As LKVenueRoomModel Implements ILKVenueRoomViewModel.LKVenueRoomModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKVenueRoomModel)
            LKBaseModel = value
            RaisePropertyChanged("LKVenueRoomModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' In design mode, or before a model is set, every item reports the same fixed ID.
            If Bootstrapper.IsDesignMode OrElse Me.LKVenueRoomModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKVenueRoomModel.ID
        End Get
    End Property

    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("VenueRoom", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
        End Get
    End Property

    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            ' Only Show and Notspecified make the field visible. Any other value hides it.
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueID As System.Guid Implements ILKVenueRoomViewModel.VenueID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVenueRoomModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKVenueRoomModel.VenueID
        End Get
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("VenueID", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("VenueID", "Venue")
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RoomDsc As String Implements ILKVenueRoomViewModel.RoomDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVenueRoomModel Is Nothing Then Return "(RoomDsc Value)"
            Return Me.LKVenueRoomModel.RoomDsc
        End Get
    End Property

    Public ReadOnly Property RoomDsc_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("RoomDsc", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("RoomDsc", "Room")
        End Get
    End Property

    Public ReadOnly Property RoomDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RoomDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unspecified rule hides the room when its description is empty.
                    If Me.RoomDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Items without a model count as not archived, so the non-archive filter keeps them.
            If Bootstrapper.IsDesignMode OrElse Me.LKVenueRoomModel Is Nothing Then Return False
            Return Me.LKVenueRoomModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim OverRide As String = ""
            If UserGetLabelDsc("Archive", OverRide) Then Return OverRide
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim mDisplayName As String
            ' The base display name takes priority. An empty one falls back to the room.
            mDisplayName = MyBase.GetDisplayName
            If mDisplayName = "" Then mDisplayName = Me.RoomDsc
            Return mDisplayName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        ' This loads only when no model is present. An existing model is kept, not refreshed.
        If Me.LKVenueRoomModel Is Nothing Then
            Dim sr As ServerLKModelReplyContext(Of LKVenueRoomModel) = Await (New VenueRoomProxy).VenueRoomLookupItemAsync(ID)
            If sr.Success = False Then Return sr.ToServerReplyContext
            Me.LKVenueRoomModel = sr.Model
        End If
        Return New ServerReplyContext
    End Function

End Class
