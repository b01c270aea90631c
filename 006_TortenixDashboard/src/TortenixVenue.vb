Imports Tortenix.CoreV4

''' <summary>
''' Where an activity plan's sessions take place: a school, a centre (with one of its rooms) or a
''' group, chosen here or set by the plan's owner. The activity plan forms read the choice back
''' (SelectedVenueType "S", "C" or "G" with the venue's id, description and room); when the venue
''' is optional, IncludeVenue tells whether one was chosen.
''' </summary>
Public Class TortenixVenue

    ''' <summary>
    ''' Raised whenever the venue changes, with its description.
    ''' </summary>
    Public Event VenueChanged(ByVal VenueDsc As String)

    Private m_VenueType As String = "S"
    Private m_ListType As String = ""
    Private m_VenueOptional As Boolean
    Private m_Loading As Boolean

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region "Public Interface"

    ''' <summary>The kind of venue: "S" a school, "C" a centre, "G" a group, or the owner's type.</summary>
    Public Property SelectedVenueType As String
        Get
            Return m_VenueType
        End Get
        Set(value As String)
            m_VenueType = value
        End Set
    End Property

    ''' <summary>The venue's contact (or group) id.</summary>
    Public Property SelectedVenueTypeId As Guid?

    Public Property SelectedVenueDsc As String = ""

    ''' <summary>The room of a centre, or Nothing.</summary>
    Public Property SelectedVenueRoom As Guid?

    ''' <summary>When True, a venue is chosen only when the include box is ticked.</summary>
    Public Property VenueOptional As Boolean
        Get
            Return m_VenueOptional
        End Get
        Set(value As Boolean)
            m_VenueOptional = value
            chkIncludeVenue.Visible = value
            RefreshEnabled()
        End Set
    End Property

    ''' <summary>Whether the plan has a venue: always, unless the venue is optional and left out.</summary>
    Public ReadOnly Property IncludeVenue As Boolean
        Get
            Return Not m_VenueOptional OrElse chkIncludeVenue.Checked
        End Get
    End Property

    ''' <summary>
    ''' The venue is chosen here, as a school or a centre.
    ''' </summary>
    Public Sub Display()
        rdoGroup.Visible = False
        rdoSchool.Enabled = True
        rdoCentre.Enabled = True
        If m_VenueType <> "S" AndAlso m_VenueType <> "C" Then m_VenueType = "S"
        SetVenue(m_VenueType, Nothing, Nothing, "")
    End Sub

    ''' <summary>
    ''' The venue is the one given (the plan's owner or the venue chosen on the plan); a group
    ''' venue shows as the group.
    ''' </summary>
    Public Sub Display(ByVal VenueType As String, ByVal VenueId As Object, ByVal VenueName As String)
        rdoGroup.Visible = (VenueType = "G")
        Dim Id As Guid? = Nothing
        If VenueId IsNot Nothing AndAlso TypeOf VenueId Is Guid Then Id = CType(VenueId, Guid)
        SetVenue(VenueType, Id, Nothing, VenueName)
    End Sub

    ''' <summary>
    ''' Sets the venue (and a centre's room). An empty description takes the venue's name from
    ''' its list.
    ''' </summary>
    Public Sub SetVenue(ByVal VenueType As String, ByVal VenueId As Guid?, ByVal VenueRoom As Guid?, ByVal VenueDsc As String)
        m_Loading = True
        Try
            m_VenueType = VenueType
            rdoSchool.Checked = (VenueType = "S")
            rdoCentre.Checked = (VenueType = "C")
            rdoGroup.Checked = (VenueType = "G")
            LoadVenueList()

            If VenueId.HasValue AndAlso (VenueType = "S" OrElse VenueType = "C" OrElse VenueType = "G") Then cbxVenue.Value = VenueId.Value
            SelectedVenueTypeId = VenueId
            SelectedVenueDsc = If(String.IsNullOrEmpty(VenueDsc) AndAlso VenueId.HasValue AndAlso cbxVenue.IsItemInList, cbxVenue.Text, If(VenueDsc, ""))

            LoadRooms()
            SelectedVenueRoom = VenueRoom
            If VenueRoom.HasValue AndAlso cbxRoom.Visible Then cbxRoom.Value = VenueRoom.Value
        Finally
            m_Loading = False
        End Try
        RefreshEnabled()
        RaiseEvent VenueChanged(SelectedVenueDsc)
    End Sub

    ''' <summary>
    ''' A venue that is to be included must be chosen; the message says so.
    ''' </summary>
    Public Function ValidateVenue() As Boolean
        If Not IncludeVenue Then Return True
        If Not SelectedVenueTypeId.HasValue OrElse SelectedVenueTypeId.Value = Guid.Empty Then
            CoreFunctions.ShowErrorMessage("Please select the venue", "Venue")
            Return False
        End If
        Return True
    End Function

#End Region

#Region "Private"

    ''' <summary>
    ''' The list of the chosen kind of venue; a venue of another kind (the owner's) is shown by its
    ''' description only.
    ''' </summary>
    Private Sub LoadVenueList()
        Dim Listed As Boolean = (m_VenueType = "S" OrElse m_VenueType = "C" OrElse m_VenueType = "G")
        lblVenue.Text = VenueLabel()
        cbxVenue.Visible = Listed
        If Not Listed OrElse m_ListType = m_VenueType Then Return
        Select Case m_VenueType
            Case "S"
                ComboLookup.LookupSchool(cbxVenue)
            Case "C"
                ComboLookup.LookupCentre(cbxVenue)
            Case "G"
                ComboLookup.LookupGroup(cbxVenue)
        End Select
        m_ListType = m_VenueType
    End Sub

    Private Function VenueLabel() As String
        Select Case m_VenueType
            Case "S" : Return "School:"
            Case "C" : Return "Centre:"
            Case "G" : Return "Group:"
            Case Else : Return "Venue: " & SelectedVenueDsc
        End Select
    End Function

    ''' <summary>
    ''' A centre's rooms; other venues have none.
    ''' </summary>
    Private Sub LoadRooms()
        Dim IsCentre As Boolean = (m_VenueType = "C" AndAlso SelectedVenueTypeId.HasValue)
        lblRoom.Visible = IsCentre
        cbxRoom.Visible = IsCentre
        If IsCentre Then ComboLookup.LookupVenueRoom(cbxRoom, SelectedVenueTypeId.Value)
    End Sub

    Private Sub RefreshEnabled()
        Dim Enabled As Boolean = IncludeVenue
        rdoSchool.Enabled = Enabled
        rdoCentre.Enabled = Enabled
        rdoGroup.Enabled = Enabled
        cbxVenue.Enabled = Enabled
        cbxRoom.Enabled = Enabled
    End Sub

    Private Sub VenueType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoSchool.CheckedChanged, rdoCentre.CheckedChanged, rdoGroup.CheckedChanged
        If m_Loading OrElse Not CType(sender, RadioButton).Checked Then Return
        Dim VenueType As String = If(sender Is rdoCentre, "C", If(sender Is rdoGroup, "G", "S"))
        If VenueType = m_VenueType Then Return
        SetVenue(VenueType, Nothing, Nothing, "")
    End Sub

    Private Sub cbxVenue_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxVenue.ValueChanged
        If m_Loading OrElse Not cbxVenue.IsItemInList Then Return
        Dim Id As Guid? = Nothing
        If TypeOf cbxVenue.Value Is Guid Then Id = CType(cbxVenue.Value, Guid)
        SetVenue(m_VenueType, Id, Nothing, cbxVenue.Text)
    End Sub

    Private Sub cbxRoom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxRoom.ValueChanged
        If m_Loading Then Return
        SelectedVenueRoom = If(TypeOf cbxRoom.Value Is Guid, CType(cbxRoom.Value, Guid?), Nothing)
    End Sub

    Private Sub chkIncludeVenue_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeVenue.CheckedChanged
        RefreshEnabled()
    End Sub

#End Region

End Class
