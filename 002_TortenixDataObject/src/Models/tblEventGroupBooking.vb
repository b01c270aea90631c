' Holds a booking tied to an event schedule, a school and a contact, with pupil counts, notes and
' an FSM flag, as a self-tracking DataContract entity. Each of the three parent links is kept in
' step with a Guid foreign key: setting a parent adds this booking to that parent's
' tblEventGroupBookings and copies its key, and setting a key to a value the current parent does
' not have detaches that parent. Scalar setters record old values on a lazily created
' ChangeTracker and mark the object Modified. The deserialization callbacks suspend all link fixup
' until the graph is rebuilt and then enable tracking, which Clone uses through a serializer round
' trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True keeps shared instances shared across serialization; the KnownType list names
''' the three parent types reachable through navigation members.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblEventSchedule))>
<KnownType(GetType(tblSchool))>
<KnownType(GetType(tblContact))>
Public Class tblEventGroupBooking
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property EventGroupBookingID As Guid
        Get
            Return _eventGroupBookingID
        End Get
        Set(value As Guid)
            ' An assignment equal to the current value is ignored, so it neither raises an event
            ' nor changes state.
            If Not Object.Equals(_eventGroupBookingID, value) Then
                ' Once tracking is on, the key can change only in the Added state; a tracked
                ' Unchanged or Modified booking throws here and keeps its old key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventGroupBookingID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _eventGroupBookingID = value
                OnPropertyChanged("EventGroupBookingID")
            End If
        End Set
    End Property
    Private _eventGroupBookingID As Guid

    <DataMember()>
    Public Property EventSchedule As Guid
        Get
            Return _eventSchedule
        End Get
        Set(value As Guid)
            If Not Object.Equals(_eventSchedule, value) Then
                ' The prior Guid is recorded before any link is touched, so the tracker holds the
                ' value from before this edit.
                ChangeTracker.RecordOriginalValue("EventSchedule", _eventSchedule)
                If Not IsDeserializing Then
                    ' If tblEventSchedule has EventSchedule X and this is set to Y, the parent is
                    ' set to Nothing; FixuptblEventSchedule then takes this booking out of X's
                    ' collection. The check is skipped during deserialization, when the parent may
                    ' arrive after the key.
                    If tblEventSchedule IsNot Nothing AndAlso Not Object.Equals(tblEventSchedule.EventSchedule, value) Then
                        tblEventSchedule = Nothing
                    End If
                End If
                _eventSchedule = value
                OnPropertyChanged("EventSchedule")
            End If
        End Set
    End Property
    Private _eventSchedule As Guid

    <DataMember()>
    Public Property SchoolID As Guid
        Get
            Return _schoolID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_schoolID, value) Then
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                If Not IsDeserializing Then
                    ' Uses the same mismatch rule for the school: a tblSchool whose SchoolID
                    ' differs from the new value is detached.
                    If tblSchool IsNot Nothing AndAlso Not Object.Equals(tblSchool.SchoolID, value) Then
                        tblSchool = Nothing
                    End If
                End If
                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _schoolID As Guid

    <DataMember()>
    Public Property ContactID As Guid
        Get
            Return _contactID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_contactID, value) Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                If Not IsDeserializing Then
                    ' Uses the same mismatch rule for the contact link.
                    If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                        tblContact = Nothing
                    End If
                End If
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As Guid

    <DataMember()>
    Public Property NoOfPupils As Integer
        Get
            Return _noOfPupils
        End Get
        Set(value As Integer)
            If Not Object.Equals(_noOfPupils, value) Then
                ' Counts, notes and the flag have no linked parent; they only record the old value
                ' and mark the object Modified.
                ChangeTracker.RecordOriginalValue("NoOfPupils", _noOfPupils)
                _noOfPupils = value
                OnPropertyChanged("NoOfPupils")
            End If
        End Set
    End Property
    Private _noOfPupils As Integer

    <DataMember()>
    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Object.Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    <DataMember()>
    Public Property NoAttended As Integer
        Get
            Return _noAttended
        End Get
        Set(value As Integer)
            If Not Object.Equals(_noAttended, value) Then
                ChangeTracker.RecordOriginalValue("NoAttended", _noAttended)
                _noAttended = value
                OnPropertyChanged("NoAttended")
            End If
        End Set
    End Property
    Private _noAttended As Integer

    <DataMember()>
    Public Property FSM As Boolean
        Get
            Return _fSM
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_fSM, value) Then
                ChangeTracker.RecordOriginalValue("FSM", _fSM)
                _fSM = value
                OnPropertyChanged("FSM")
            End If
        End Set
    End Property
    Private _fSM As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblEventSchedule As tblEventSchedule
        Get
            Return _tblEventSchedule
        End Get
        Set(value As tblEventSchedule)
            ' The comparison is by reference, so re-assigning the same schedule instance does
            ' nothing.
            If Not ReferenceEquals(_tblEventSchedule, value) Then
                Dim previousValue As tblEventSchedule = _tblEventSchedule
                ' The field is set before the fixup so that the EventSchedule assignment inside it
                ' compares against the new parent; the IDs then match and the link is not cleared
                ' again.
                _tblEventSchedule = value
                FixuptblEventSchedule(previousValue)
                ' Raises PropertyChanged without touching state; the key copy in the fixup is what
                ' marks the booking Modified when the ID changes.
                OnNavigationPropertyChanged("tblEventSchedule")
            End If
        End Set
    End Property
    Private _tblEventSchedule As tblEventSchedule

    <DataMember()>
    Public Property tblSchool As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(value As tblSchool)
            If Not ReferenceEquals(_tblSchool, value) Then
                Dim previousValue As tblSchool = _tblSchool
                ' Uses the same order as tblEventSchedule: store first, then fix up, then notify.
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

    <DataMember()>
    Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                Dim previousValue As tblContact = _tblContact
                ' Uses the same order for the contact link.
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added stays Added so the booking is still treated as new, and Deleted stays Deleted;
        ' every other state becomes Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes notify listeners but leave the object state untouched.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Binary serialization skips this field, while DataContract serialization carries the tracker
    ''' through the DataMember property below.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' A tracker is created on first access, so callers never see Nothing; the delete
            ' handler is attached when it is created.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler moves with the tracker: it is removed from the old one and added to the
            ' new one, so only the current tracker can trigger link clearing.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' A booking marked Deleted drops all three parents, and each fixup removes it from that
        ' parent's collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before members are filled; with the flag set, key setters skip the parent check and all
    ''' three fixups return immediately, so half-built links are left as the serializer writes them.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Once the graph is complete, the flag is cleared and tracking is switched on.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblEventSchedule = Nothing
        tblSchool = Nothing
        tblContact = Nothing
    End Sub

    Private Sub FixuptblEventSchedule(previousValue As tblEventSchedule)
        If IsDeserializing Then
            Return
        End If

        ' The booking is moved from the old schedule's collection to the new one; the Contains
        ' checks prevent a duplicate entry or a second removal.
        If previousValue IsNot Nothing AndAlso previousValue.tblEventGroupBookings.Contains(Me) Then
            previousValue.tblEventGroupBookings.Remove(Me)
        End If

        If tblEventSchedule IsNot Nothing Then
            If Not tblEventSchedule.tblEventGroupBookings.Contains(Me) Then
                tblEventSchedule.tblEventGroupBookings.Add(Me)
            End If

            ' Copies the schedule's key into the foreign key; if it differs, the setter records
            ' the old Guid and marks the booking Modified.
            EventSchedule = tblEventSchedule.EventSchedule
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Switching from schedule A to B records A; switching back to A finds A already stored
            ' and removes it, so a reverted link counts as unchanged.
            If ChangeTracker.OriginalValues.ContainsKey("tblEventSchedule") AndAlso (ChangeTracker.OriginalValues("tblEventSchedule") Is tblEventSchedule) Then
                ChangeTracker.OriginalValues.Remove("tblEventSchedule")
            Else
                ChangeTracker.RecordOriginalValue("tblEventSchedule", previousValue)
            End If
            ' A newly attached schedule that is not tracking yet has StartTracking called on it.
            If tblEventSchedule IsNot Nothing AndAlso Not tblEventSchedule.ChangeTracker.ChangeTrackingEnabled Then
                tblEventSchedule.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblSchool(previousValue As tblSchool)
        If IsDeserializing Then
            Return
        End If

        ' Applies the same fixup steps to the school link and the SchoolID key.
        If previousValue IsNot Nothing AndAlso previousValue.tblEventGroupBookings.Contains(Me) Then
            previousValue.tblEventGroupBookings.Remove(Me)
        End If

        If tblSchool IsNot Nothing Then
            If Not tblSchool.tblEventGroupBookings.Contains(Me) Then
                tblSchool.tblEventGroupBookings.Add(Me)
            End If

            SchoolID = tblSchool.SchoolID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso (ChangeTracker.OriginalValues("tblSchool") Is tblSchool) Then
                ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If tblSchool IsNot Nothing AndAlso Not tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                tblSchool.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If

        ' Applies the same fixup steps to the contact link and the ContactID key.
        If previousValue IsNot Nothing AndAlso previousValue.tblEventGroupBookings.Contains(Me) Then
            previousValue.tblEventGroupBookings.Remove(Me)
        End If

        If tblContact IsNot Nothing Then
            If Not tblContact.tblEventGroupBookings.Contains(Me) Then
                tblContact.tblEventGroupBookings.Add(Me)
            End If

            ContactID = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso (ChangeTracker.OriginalValues("tblContact") Is tblContact) Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

#End Region

#Region "Constructors"
    Public Sub New()
        ' Nothing assigned to a Guid is the empty Guid, and 0 and False match the field defaults,
        ' so those setters exit at their equality check; Notes changes from Nothing to "" and so
        ' goes through its setter, recording the old value and raising PropertyChanged.
        EventGroupBookingID = Guid.NewGuid()
        EventSchedule = Nothing
        SchoolID = Nothing
        ContactID = Nothing
        NoOfPupils = 0
        Notes = ""
        NoAttended = 0
        FSM = False
        ' SchoolName and ContactName are plain auto-properties, serialized but never recorded by
        ' the tracker.
        SchoolName = ""
        ContactName = ""
    End Sub
#End Region

#Region "Helper properties and methods"

    <DataMember()>
    Public Property SchoolName As String

    <DataMember()>
    Public Property ContactName As String

    ''' <summary>
    ''' Reads the backing field directly instead of the property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventGroupBookingID
    End Function


    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Event Group Booking"
    End Function

    ''' <summary>
    ''' Lists the editable columns, which are the three foreign keys and the four data fields; the
    ''' primary key and the two name helpers are not included.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim ReturnList As New List(Of String)
        ReturnList.Add("EventSchedule")

        ReturnList.Add("SchoolID")

        ReturnList.Add("ContactID")

        ReturnList.Add("NoOfPupils")

        ReturnList.Add("Notes")

        ReturnList.Add("NoAttended")

        ReturnList.Add("FSM")


        Return ReturnList
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The match ignores case: "SchoolID" becomes "schoolid" and returns tblSchool, and any
        ' other name returns Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "eventschedule"
                Return GetType(tblEventSchedule)
            Case "schoolid"
                Return GetType(tblSchool)
            Case "contactid"
                Return GetType(tblContact)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblEventGroupBookings"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim ObjectType As Type = Entity.GetType
        ' Only Case Else exists, so every entity type returns False; the booking holds no child
        ' collection.
        Select Case ObjectType.Name
            Case Else
                Return False
        End Select
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim ObjectType As Type = Entity.GetType
        ' As with adding, removal returns False for every entity type.
        Select Case ObjectType.Name
            Case Else
                Return False
        End Select
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim NewEntity As tblEventGroupBooking
        Dim serializer As Runtime.Serialization.DataContractSerializer

        ' Copies the booking by writing it to memory and reading it back; attached parent objects
        ' are serialized too, and OnDeserializedMethod enables tracking on the copy.
        serializer = New Runtime.Serialization.DataContractSerializer(GetType(tblEventGroupBooking))
        Using ms As New System.IO.MemoryStream
            serializer.WriteObject(ms, Me)
            ' Rewinds the stream so the read starts at the beginning of the written data.
            ms.Position = 0
            NewEntity = CType(serializer.ReadObject(ms), tblEventGroupBooking)
        End Using
        Return NewEntity
    End Function

#End Region

End Class
End Namespace
