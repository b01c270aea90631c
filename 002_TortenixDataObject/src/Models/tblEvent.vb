' Holds one event record as a change-tracked entity that can be serialized with
' DataContractSerializer. The event has text and flag columns, four required keys and three
' optional media keys, each key paired with a navigation object, and three child collections.
' Every scalar setter except EventID's passes the old value to the ObjectChangeTracker and raises
' PropertyChanged, which also moves the tracker to Modified unless it is Added or Deleted.
' Reference setters and the Fixup methods keep each key, its navigation object and the parent's
' inverse collection in step, and CollectionChanged handlers point children back at this event.
' All of this is held off while deserialization runs, and tracking is switched on once it ends.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
''' <summary>
''' IsReference makes the serializer write each object once and refer back to it afterwards, so the
''' two-way links between this event, its parents and its children serialize without endless
''' recursion and come back as shared instances. The KnownType list names the related entity types
''' that can appear in the serialized graph.
''' </summary>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblEventLevel))>
<KnownType(GetType(tblEventPeriod))>
<KnownType(GetType(tblEventType))>
<KnownType(GetType(tblLedgerCode))>
<KnownType(GetType(tblMedia))>
<KnownType(GetType(tblEventCategoryRelationship))>
<KnownType(GetType(tblEventRelatedDocument))>
<KnownType(GetType(tblEventSchedule))>
<Serializable()>
Public Class tblEvent
    Implements IRecordCard
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Gives a new event a fresh key and empty text fields. Each assignment goes through its
    ''' property setter, so any assignment that changes a value is also passed to the change tracker
    ''' and raises PropertyChanged.
    ''' </summary>
    Public Sub New()
        EventID = System.Guid.NewGuid
        EventTitle = ""
        EventShortDsc = ""
        EventFullDsc = ""
        EventAudience = ""
        EventAims = ""
        ' Nothing assigned to a Guid property is the type's default value, not a null; the backing
        ' fields already hold that default, so these three setters find no change and do nothing.
        EventSection = Nothing
        EventLevel = Nothing
        EventType = Nothing
        EventCode = ""
        EventMinimumRequirements = ""
        EventStatus = "A"
        EventDelegateInstructions = ""
        Archive = False
        ' Properties not assigned here keep their field defaults: ShowOnline, GroupBookings and
        ' AdultAndChildBooking start False, Partner1Text and Partner2Text start as Nothing rather
        ' than empty strings, and the three image keys start with no value.
        AllowOnlineEnrolment = True
    End Sub

    ''' <summary>
    ''' RecordCardDsc and RecordCardID let code that holds only an IRecordCard show and identify the
    ''' event; the description is read from the live title each time, so it follows later edits.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return EventTitle
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return EventID
        End Get
    End Property

    ''' <summary>
    ''' Returns the literal name of the key property; renaming EventID without changing this string
    ''' would leave the two out of step.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "EventID"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive property rather than the field, so archiving is passed to the
    ''' change tracker and marks the event Modified like any other edit, unless it is Added or
    ''' Deleted.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Hands deletion to MarkAllAsDeleted; if that moves the tracker to Deleted,
    ''' HandleObjectStateChanging clears the navigation properties and child collections as a side
    ''' effect.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so it returns the same key as EventID without touching the
    ''' tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "[Event]"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it freely. It names the 24 editable
    ''' scalar columns by exact property name; EventID and all navigation properties and collections
    ''' are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim listDataboundProperties As Collections.Generic.List(Of String) = New List(Of String)
        listDataboundProperties.Add("EventTitle")
        listDataboundProperties.Add("EventShortDsc")
        listDataboundProperties.Add("EventFullDsc")
        listDataboundProperties.Add("EventAudience")
        listDataboundProperties.Add("EventAims")
        listDataboundProperties.Add("EventSection")
        listDataboundProperties.Add("EventLevel")
        listDataboundProperties.Add("EventType")
        listDataboundProperties.Add("EventCode")
        listDataboundProperties.Add("EventMinimumRequirements")
        listDataboundProperties.Add("EventStatus")
        listDataboundProperties.Add("EventDelegateInstructions")
        listDataboundProperties.Add("Archive")
        listDataboundProperties.Add("EventImage")
        listDataboundProperties.Add("EventPeriod")
        listDataboundProperties.Add("AllowOnlineEnrolment")
        listDataboundProperties.Add("LedgerCode")
        listDataboundProperties.Add("ShowOnline")
        listDataboundProperties.Add("Partner1Text")
        listDataboundProperties.Add("Partner1Image")
        listDataboundProperties.Add("Partner2Text")
        listDataboundProperties.Add("Partner2Image")
        listDataboundProperties.Add("GroupBookings")
        listDataboundProperties.Add("AdultAndChildBooking")
        Return listDataboundProperties
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it points at. The name is lowered first,
    ''' so matching ignores case: "EventImage" becomes "eventimage" and yields tblMedia, as do both
    ''' partner image keys. EventSection and any name not listed return Nothing, and a Nothing
    ''' argument fails on the ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "eventlevel"
                Return GetType(tblEventLevel)
            Case "eventperiod"
                Return GetType(tblEventPeriod)
            Case "eventtype"
                Return GetType(tblEventType)
            Case "ledgercode"
                Return GetType(tblLedgerCode)
            Case "eventimage"
                Return GetType(tblMedia)
            Case "partner1image"
                Return GetType(tblMedia)
            Case "partner2image"
                Return GetType(tblMedia)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblEvents"
    End Function

    ''' <summary>
    ''' Routes a child entity into its collection by exact runtime type, so a subclass of a listed
    ''' type is not matched and False is returned. Adding to a collection raises CollectionChanged,
    ''' whose handler sets the child's tblEvent to this event.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        If (Entity.GetType() Is GetType(tblEventCategoryRelationship)) Then
            tblEventCategoryRelationships.Add(Entity)
            Return True
        End If
        If (Entity.GetType() Is GetType(tblEventRelatedDocument)) Then
            tblEventRelatedDocuments.Add(Entity)
            Return True
        End If
        If (Entity.GetType() Is GetType(tblEventSchedule)) Then
            tblEventSchedules.Add(Entity)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Mirrors AddEntityToCollection. True only reports that the type matched; the result of Remove
    ''' is discarded, so True is also returned when the entity was not in the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        If (Entity.GetType() Is GetType(tblEventCategoryRelationship)) Then
            tblEventCategoryRelationships.Remove(Entity)
            Return True
        End If
        If (Entity.GetType() Is GetType(tblEventRelatedDocument)) Then
            tblEventRelatedDocuments.Remove(Entity)
            Return True
        End If
        If (Entity.GetType() Is GetType(tblEventSchedule)) Then
            tblEventSchedules.Remove(Entity)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to memory with DataContractSerializer and reading
    ''' it back. Every object reachable through DataMember properties, including parents, children
    ''' and the ChangeTracker property, is copied as well, and IsReference keeps shared instances
    ''' shared inside the copy. OnDeserializedMethod runs on each copied event, so the clone comes
    ''' back with change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As System.Runtime.Serialization.DataContractSerializer = New DataContractSerializer(GetType(tblEvent))
        Using memStream As System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            ser.WriteObject(memStream, Me)
            ' The stream must be rewound before ReadObject, which would otherwise start reading at
            ' the end of what was just written.
            memStream.Position = 0
            Return CType(ser.ReadObject(memStream), tblEvent)
        End Using
    End Function

    ''' <summary>
    ''' Primary key. Unlike the other scalar setters this one records no original value; the guard
    ''' below allows a change only when the object is untracked or in the Added state.
    ''' </summary>
    Private _eventID As Guid
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventID As Guid
        Get
            Return _eventID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_eventID, value)) Then
                ' An unchanged value never reaches this check, so reassigning the same Guid is
                ' always allowed even on a tracked, unchanged object.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _eventID = value
                OnPropertyChanged("EventID")
            End If
        End Set
    End Property

    Private _eventTitle As String

    ''' <summary>
    ''' Pattern shared by the plain scalar properties: the setter acts only when the value differs
    ''' by Object.Equals, so reassigning the same value records nothing and raises no event. The old
    ''' value is passed to RecordOriginalValue before the field is overwritten, because after the
    ''' assignment it would be lost.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventTitle As String
        Get
            Return _eventTitle
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventTitle, value)) Then
                ChangeTracker.RecordOriginalValue("EventTitle", _eventTitle)
                _eventTitle = value
                OnPropertyChanged("EventTitle")
            End If
        End Set
    End Property

    Private _eventShortDsc As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventShortDsc As String
        Get
            Return _eventShortDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventShortDsc, value)) Then
                ChangeTracker.RecordOriginalValue("EventShortDsc", _eventShortDsc)
                _eventShortDsc = value
                OnPropertyChanged("EventShortDsc")
            End If
        End Set
    End Property

    Private _eventFullDsc As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventFullDsc As String
        Get
            Return _eventFullDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventFullDsc, value)) Then
                ChangeTracker.RecordOriginalValue("EventFullDsc", _eventFullDsc)
                _eventFullDsc = value
                OnPropertyChanged("EventFullDsc")
            End If
        End Set
    End Property

    Private _eventAudience As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventAudience As String
        Get
            Return _eventAudience
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventAudience, value)) Then
                ChangeTracker.RecordOriginalValue("EventAudience", _eventAudience)
                _eventAudience = value
                OnPropertyChanged("EventAudience")
            End If
        End Set
    End Property

    Private _eventAims As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventAims As String
        Get
            Return _eventAims
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventAims, value)) Then
                ChangeTracker.RecordOriginalValue("EventAims", _eventAims)
                _eventAims = value
                OnPropertyChanged("EventAims")
            End If
        End Set
    End Property

    Private _eventSection As Guid

    ''' <summary>
    ''' EventSection has no navigation property and no entry in GetParentEntityType, so it is stored
    ''' and tracked as a plain value.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventSection As Guid
        Get
            Return _eventSection
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_eventSection, value)) Then
                ChangeTracker.RecordOriginalValue("EventSection", _eventSection)
                _eventSection = value
                OnPropertyChanged("EventSection")
            End If
        End Set
    End Property

    Private _eventLevel As Guid

    ''' <summary>
    ''' Foreign key to tblEventLevel. Besides the usual recording and notification, the setter keeps
    ''' this key and the loaded navigation object consistent.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventLevel As Guid
        Get
            Return _eventLevel
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_eventLevel, value)) Then
                ChangeTracker.RecordOriginalValue("EventLevel", _eventLevel)
                ' Skipped while deserializing, so the key and navigation members read back from
                ' the stream are kept exactly as they arrive, whatever their order.
                If Not IsDeserializing() Then
                    ' If the loaded level's own key differs from the new value, the link is cut,
                    ' which runs FixuptblEventLevel and removes this event from that level's
                    ' tblEvents. When FixuptblEventLevel itself sets EventLevel from the attached
                    ' level, the two keys are equal, so this branch does not fire and no loop
                    ' arises.
                    If (Me.tblEventLevel IsNot Nothing AndAlso Not Object.Equals(Me.tblEventLevel.EventLevel, value)) Then
                        Me.tblEventLevel = Nothing
                    End If
                End If
                _eventLevel = value
                OnPropertyChanged("EventLevel")
            End If
        End Set
    End Property

    Private _eventType As Guid

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventType As Guid
        Get
            Return _eventType
        End Get
        Set(value As Guid)
            ' Same key-and-navigation rule as EventLevel, checked against the attached
            ' tblEventType.
            If (Not Object.Equals(_eventType, value)) Then
                ChangeTracker.RecordOriginalValue("EventType", _eventType)
                If Not IsDeserializing() Then
                    If (Me.tblEventType IsNot Nothing AndAlso Not Object.Equals(Me.tblEventType.EventType, value)) Then
                        Me.tblEventType = Nothing
                    End If
                End If
                _eventType = value
                OnPropertyChanged("EventType")
            End If
        End Set
    End Property

    Private _eventCode As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventCode As String
        Get
            Return _eventCode
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventCode, value)) Then
                ChangeTracker.RecordOriginalValue("EventCode", _eventCode)
                _eventCode = value
                OnPropertyChanged("EventCode")
            End If
        End Set
    End Property

    Private _eventMinimumRequirements As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventMinimumRequirements As String
        Get
            Return _eventMinimumRequirements
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventMinimumRequirements, value)) Then
                ChangeTracker.RecordOriginalValue("EventMinimumRequirements", _eventMinimumRequirements)
                _eventMinimumRequirements = value
                OnPropertyChanged("EventMinimumRequirements")
            End If
        End Set
    End Property

    Private _eventStatus As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventStatus As String
        Get
            Return _eventStatus
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventStatus, value)) Then
                ChangeTracker.RecordOriginalValue("EventStatus", _eventStatus)
                _eventStatus = value
                OnPropertyChanged("EventStatus")
            End If
        End Set
    End Property

    Private _eventDelegateInstructions As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventDelegateInstructions As String
        Get
            Return _eventDelegateInstructions
        End Get
        Set(value As String)
            If (Not Object.Equals(_eventDelegateInstructions, value)) Then
                ChangeTracker.RecordOriginalValue("EventDelegateInstructions", _eventDelegateInstructions)
                _eventDelegateInstructions = value
                OnPropertyChanged("EventDelegateInstructions")
            End If
        End Set
    End Property

    Private _archive As Boolean

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_archive, value)) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    Private _eventImage As Global.System.Nullable(Of Guid)

    ''' <summary>
    ''' Optional key into tblMedia; no value means no image. Object.Equals compares the boxed
    ''' Nullable values, so two empty values count as equal and setting Nothing again does nothing.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventImage As Global.System.Nullable(Of Guid)
        Get
            Return _eventImage
        End Get
        Set(value As Global.System.Nullable(Of Guid))
            If (Not Object.Equals(_eventImage, value)) Then
                ChangeTracker.RecordOriginalValue("EventImage", _eventImage)
                If Not IsDeserializing() Then
                    ' The link to tblMediaByEventImage is cut when its MediaID differs from the
                    ' new key, including when the new key is Nothing while a media object is still
                    ' attached.
                    If (tblMediaByEventImage IsNot Nothing AndAlso Not Object.Equals(tblMediaByEventImage.MediaID, value)) Then
                        tblMediaByEventImage = Nothing
                    End If
                End If
                _eventImage = value
                OnPropertyChanged("EventImage")
            End If
        End Set
    End Property

    Private _eventPeriod As Guid

    ''' <summary>
    ''' Key of tblEventPeriod, kept in step with its navigation object in the same way as
    ''' EventLevel.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EventPeriod As Guid
        Get
            Return _eventPeriod
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_eventPeriod, value)) Then
                ChangeTracker.RecordOriginalValue("EventPeriod", _eventPeriod)
                If Not IsDeserializing() Then
                    If (Me.tblEventPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblEventPeriod.EventPeriod, value)) Then
                        Me.tblEventPeriod = Nothing
                    End If
                End If
                _eventPeriod = value
                OnPropertyChanged("EventPeriod")
            End If
        End Set
    End Property

    Private _allowOnlineEnrolment As Boolean

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property AllowOnlineEnrolment As Boolean
        Get
            Return _allowOnlineEnrolment
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_allowOnlineEnrolment, value)) Then
                ChangeTracker.RecordOriginalValue("AllowOnlineEnrolment", _allowOnlineEnrolment)
                _allowOnlineEnrolment = value
                OnPropertyChanged("AllowOnlineEnrolment")
            End If
        End Set
    End Property

    Private _ledgerCode As Guid

    ''' <summary>
    ''' The parent's key property is named LedgerCodeId, so the check below compares against that
    ''' name rather than LedgerCode.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property LedgerCode As Guid
        Get
            Return _ledgerCode
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_ledgerCode, value)) Then
                ChangeTracker.RecordOriginalValue("LedgerCode", _ledgerCode)
                If Not IsDeserializing() Then
                    If (Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value)) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCode = value
                OnPropertyChanged("LedgerCode")
            End If
        End Set
    End Property

    Private _showOnline As Boolean

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property ShowOnline As Boolean
        Get
            Return _showOnline
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_showOnline, value)) Then
                ChangeTracker.RecordOriginalValue("ShowOnline", _showOnline)
                _showOnline = value
                OnPropertyChanged("ShowOnline")
            End If
        End Set
    End Property

    Private _partner1Text As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Partner1Text As String
        Get
            Return _partner1Text
        End Get
        Set(value As String)
            If (Not Object.Equals(_partner1Text, value)) Then
                ChangeTracker.RecordOriginalValue("Partner1Text", _partner1Text)
                _partner1Text = value
                OnPropertyChanged("Partner1Text")
            End If
        End Set
    End Property

    Private _partner1Image As Global.System.Nullable(Of Guid)

    ''' <summary>
    ''' Same nullable media-key pattern as EventImage, tied to tblMediaByPartner1Image.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Partner1Image As Global.System.Nullable(Of Guid)
        Get
            Return _partner1Image
        End Get
        Set(value As Global.System.Nullable(Of Guid))
            If (Not Object.Equals(_partner1Image, value)) Then
                ChangeTracker.RecordOriginalValue("Partner1Image", _partner1Image)
                If Not IsDeserializing() Then
                    If (tblMediaByPartner1Image IsNot Nothing AndAlso Not Object.Equals(tblMediaByPartner1Image.MediaID, value)) Then
                        tblMediaByPartner1Image = Nothing
                    End If
                End If
                _partner1Image = value
                OnPropertyChanged("Partner1Image")
            End If
        End Set
    End Property

    Private _partner2Text As String

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Partner2Text As String
        Get
            Return _partner2Text
        End Get
        Set(value As String)
            If (Not Object.Equals(_partner2Text, value)) Then
                ChangeTracker.RecordOriginalValue("Partner2Text", _partner2Text)
                _partner2Text = value
                OnPropertyChanged("Partner2Text")
            End If
        End Set
    End Property

    Private _partner2Image As Global.System.Nullable(Of Guid)

    ''' <summary>
    ''' Same nullable media-key pattern as EventImage, tied to tblMediaByPartner2Image.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Partner2Image As Global.System.Nullable(Of Guid)
        Get
            Return _partner2Image
        End Get
        Set(value As Global.System.Nullable(Of Guid))
            If (Not Object.Equals(_partner2Image, value)) Then
                ChangeTracker.RecordOriginalValue("Partner2Image", _partner2Image)
                If Not IsDeserializing() Then
                    If (tblMediaByPartner2Image IsNot Nothing AndAlso Not Object.Equals(tblMediaByPartner2Image.MediaID, value)) Then
                        tblMediaByPartner2Image = Nothing
                    End If
                End If
                _partner2Image = value
                OnPropertyChanged("Partner2Image")
            End If
        End Set
    End Property

    Private _groupBookings As Boolean

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property GroupBookings As Boolean
        Get
            Return _groupBookings
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_groupBookings, value)) Then
                ChangeTracker.RecordOriginalValue("GroupBookings", _groupBookings)
                _groupBookings = value
                OnPropertyChanged("GroupBookings")
            End If
        End Set
    End Property

    Private _adultAndChildBooking As Boolean

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property AdultAndChildBooking As Boolean
        Get
            Return _adultAndChildBooking
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_adultAndChildBooking, value)) Then
                ChangeTracker.RecordOriginalValue("AdultAndChildBooking", _adultAndChildBooking)
                _adultAndChildBooking = value
                OnPropertyChanged("AdultAndChildBooking")
            End If
        End Set
    End Property

    Private _tblEventLevel As tblEventLevel

    ''' <summary>
    ''' Reference navigation to the event level. The setter compares by reference, stores the new
    ''' object, then lets FixuptblEventLevel update the inverse collection, the EventLevel key and
    ''' the tracker. Only PropertyChanged is raised here; the move to Modified comes from the key
    ''' setter inside the Fixup call, and only if the key actually changes.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventLevel As tblEventLevel
        Get
            Return _tblEventLevel
        End Get
        Set(value As tblEventLevel)
            If (_tblEventLevel IsNot value) Then
                ' The old object has to be kept so FixuptblEventLevel can take this event out of
                ' its collection and record it as the original value.
                Dim previousValue = _tblEventLevel
                _tblEventLevel = value
                FixuptblEventLevel(previousValue)
                OnNavigationPropertyChanged("tblEventLevel")
            End If
        End Set
    End Property

    Private _tblEventPeriod As tblEventPeriod

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventPeriod As tblEventPeriod
        Get
            Return _tblEventPeriod
        End Get
        Set(value As tblEventPeriod)
            If (_tblEventPeriod IsNot value) Then
                Dim previousValue = _tblEventPeriod
                _tblEventPeriod = value
                FixuptblEventPeriod(previousValue)
                OnNavigationPropertyChanged("tblEventPeriod")
            End If
        End Set
    End Property

    Private _tblEventType As tblEventType

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventType As tblEventType
        Get
            Return _tblEventType
        End Get
        Set(value As tblEventType)
            If (_tblEventType IsNot value) Then
                Dim previousValue = _tblEventType
                _tblEventType = value
                FixuptblEventType(previousValue)
                OnNavigationPropertyChanged("tblEventType")
            End If
        End Set
    End Property

    Private _tblLedgerCode As tblLedgerCode

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblLedgerCode As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(value As tblLedgerCode)
            If (_tblLedgerCode IsNot value) Then
                Dim previousValue = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property

    Private _tblMediaByEventImage As tblMedia

    ''' <summary>
    ''' Navigation for EventImage. tblMedia has a separate inverse collection for each of the three
    ''' image roles, so each media navigation property has its own Fixup method that names the
    ''' matching collection.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblMediaByEventImage As tblMedia
        Get
            Return _tblMediaByEventImage
        End Get
        Set(value As tblMedia)
            If (_tblMediaByEventImage IsNot value) Then
                Dim previousValue = _tblMediaByEventImage
                _tblMediaByEventImage = value
                FixuptblMediaByEventImage(previousValue)
                OnNavigationPropertyChanged("tblMediaByEventImage")
            End If
        End Set
    End Property

    Private _tblMediaByPartner1Image As tblMedia

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblMediaByPartner1Image As tblMedia
        Get
            Return _tblMediaByPartner1Image
        End Get
        Set(value As tblMedia)
            If (_tblMediaByPartner1Image IsNot value) Then
                Dim previousValue = _tblMediaByPartner1Image
                _tblMediaByPartner1Image = value
                FixuptblMediaByPartner1Image(previousValue)
                OnNavigationPropertyChanged("tblMediaByPartner1Image")
            End If
        End Set
    End Property

    Private _tblMediaByPartner2Image As tblMedia

    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblMediaByPartner2Image As tblMedia
        Get
            Return _tblMediaByPartner2Image
        End Get
        Set(value As tblMedia)
            If (_tblMediaByPartner2Image IsNot value) Then
                Dim previousValue = _tblMediaByPartner2Image
                _tblMediaByPartner2Image = value
                FixuptblMediaByPartner2Image(previousValue)
                OnNavigationPropertyChanged("tblMediaByPartner2Image")
            End If
        End Set
    End Property

    Private _tblEventCategoryRelationships As TrackableCollection(Of tblEventCategoryRelationship)

    ''' <summary>
    ''' Child collection of category links. The getter creates it on first access and attaches the
    ''' handler, so reads never return Nothing and ClearNavigationProperties and
    ''' AddEntityToCollection can use it directly.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventCategoryRelationships As TrackableCollection(Of tblEventCategoryRelationship)
        Get
            If _tblEventCategoryRelationships Is Nothing Then
                _tblEventCategoryRelationships = New TrackableCollection(Of tblEventCategoryRelationship)
                AddHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf FixuptblEventCategoryRelationships
            End If
            Return _tblEventCategoryRelationships
        End Get
        Set(value As TrackableCollection(Of tblEventCategoryRelationship))
            If Not Object.ReferenceEquals(_tblEventCategoryRelationships, value) Then
                ' Replacing the whole collection is refused while tracking is on; a swap raises no
                ' CollectionChanged, so no per-item linking or recording would run for the
                ' children gained or lost.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is moved from the old collection to the new one, so edits to a
                ' discarded collection no longer reach this event. Setting Nothing is accepted,
                ' and the next read then creates a fresh empty collection.
                If _tblEventCategoryRelationships IsNot Nothing Then
                    RemoveHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf FixuptblEventCategoryRelationships
                End If
                _tblEventCategoryRelationships = value
                If _tblEventCategoryRelationships IsNot Nothing Then
                    AddHandler _tblEventCategoryRelationships.CollectionChanged, AddressOf FixuptblEventCategoryRelationships
                End If
                OnNavigationPropertyChanged("tblEventCategoryRelationships")
            End If
        End Set
    End Property

    Private _tblEventRelatedDocuments As TrackableCollection(Of tblEventRelatedDocument)

    ''' <summary>
    ''' Related documents, with the same lazy creation and replacement rules as
    ''' tblEventCategoryRelationships.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventRelatedDocuments As TrackableCollection(Of tblEventRelatedDocument)
        Get
            If _tblEventRelatedDocuments Is Nothing Then
                _tblEventRelatedDocuments = New TrackableCollection(Of tblEventRelatedDocument)
                AddHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
            End If
            Return _tblEventRelatedDocuments
        End Get
        Set(value As TrackableCollection(Of tblEventRelatedDocument))
            If Not Object.ReferenceEquals(_tblEventRelatedDocuments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblEventRelatedDocuments IsNot Nothing Then
                    RemoveHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
                End If
                _tblEventRelatedDocuments = value
                If _tblEventRelatedDocuments IsNot Nothing Then
                    AddHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
                End If
                OnNavigationPropertyChanged("tblEventRelatedDocuments")
            End If
        End Set
    End Property

    Private _tblEventSchedules As TrackableCollection(Of tblEventSchedule)

    ''' <summary>
    ''' Schedules, with the same lazy creation and replacement rules as
    ''' tblEventCategoryRelationships.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblEventSchedules As TrackableCollection(Of tblEventSchedule)
        Get
            If _tblEventSchedules Is Nothing Then
                _tblEventSchedules = New TrackableCollection(Of tblEventSchedule)
                AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
            End If
            Return _tblEventSchedules
        End Get
        Set(value As TrackableCollection(Of tblEventSchedule))
            If Not Object.ReferenceEquals(_tblEventSchedules, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblEventSchedules IsNot Nothing Then
                    RemoveHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
                End If
                _tblEventSchedules = value
                If _tblEventSchedules IsNot Nothing Then
                    AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
                End If
                OnNavigationPropertyChanged("tblEventSchedules")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called by the scalar setters. Any state other than Added or Deleted becomes Modified, while
    ''' Added and Deleted are kept as they are. The state is set whether or not tracking is enabled.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then ChangeTracker.State = ObjectState.Modified
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners and leave the tracker state alone; any key change
    ''' they cause sets the state through OnPropertyChanged instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners can
    ''' subscribe only through an INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' For DataContractSerializer the tracker travels through the DataMember ChangeTracker
    ''' property; NonSerialized keeps the field out of formatters that work from the Serializable
    ''' attribute.
    ''' </summary>
    <Global.System.NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Created lazily on first read, so every setter can use ChangeTracker without a null check.
    ''' Whichever tracker is current has HandleObjectStateChanging attached.
    ''' </summary>
    <Global.System.Runtime.Serialization.DataMemberAttribute()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is detached from the old tracker before the swap, so a replaced tracker
            ' can no longer clear this event's links; assigning Nothing leaves the next read to
            ' build a new tracker.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the tracker reports a move to Deleted, every reference and child collection is cleared,
    ''' so the deleted event no longer sits in its parents' collections or holds its children.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod; every Fixup method and
    ''' key-to-navigation check returns early while it is set. Subclasses can read it, but only the
    ''' serialization callbacks set it.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before any member is read from the stream, so the setters that the serializer calls
    ''' store values without running the Fixup methods.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(Context As StreamingContext)
        IsDeserializing = True
    End Sub
    ''' <summary>
    ''' Runs after all members are read; switching tracking on here means a deserialized or cloned
    ''' event records later edits without any further call.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(Context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' References are set to Nothing first, each running its Fixup method to leave the parent's
    ''' inverse collection and, for the media roles, to clear the key. The three child collections
    ''' are then emptied through Clear.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblEventLevel = Nothing
        Me.tblEventPeriod = Nothing
        Me.tblEventType = Nothing
        Me.tblLedgerCode = Nothing
        tblMediaByEventImage = Nothing
        tblMediaByPartner1Image = Nothing
        tblMediaByPartner2Image = Nothing
        tblEventCategoryRelationships.Clear()
        tblEventRelatedDocuments.Clear()
        tblEventSchedules.Clear()
    End Sub

    ''' <summary>
    ''' Brings both sides of the level relationship in line after tblEventLevel changes: this event
    ''' leaves the previous level's tblEvents, joins the new level's if it is not already there, and
    ''' takes the new level's key.
    ''' </summary>
    Private Sub FixuptblEventLevel(previousValue As tblEventLevel)
        ' While deserializing, no inverse collection, key or tracker entry is touched.
        If IsDeserializing() Then Return
        ' The Contains checks keep this event from being listed twice in a level's collection and
        ' skip removal when it is not listed.
        If (previousValue IsNot Nothing AndAlso previousValue.tblEvents.Contains(Me)) Then
            previousValue.tblEvents.Remove(Me)
        End If

        If (Me.tblEventLevel IsNot Nothing) Then
            If Not Me.tblEventLevel.tblEvents.Contains(Me) Then
                Me.tblEventLevel.tblEvents.Add(Me)
            End If
            ' Clearing the reference leaves EventLevel unchanged, since the key is not nullable;
            ' only the media Fixup methods reset their key.
            EventLevel = Me.tblEventLevel.EventLevel
        End If

        ' If the stored original is the object now attached, the reference is back where it
        ' started and the entry is removed; otherwise the previous object is recorded. For
        ' example, changing level A to B records A, and changing back from B to A finds A stored
        ' and drops the entry.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEventLevel") AndAlso ChangeTracker.OriginalValues("tblEventLevel") Is Me.tblEventLevel Then
                ChangeTracker.OriginalValues.Remove("tblEventLevel")
            Else
                ChangeTracker.RecordOriginalValue("tblEventLevel", previousValue)
            End If
            ' A tracked event is not left holding an untracked parent: the newly attached level is
            ' switched to tracking as well.
            If Me.tblEventLevel IsNot Nothing AndAlso Not Me.tblEventLevel.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEventLevel.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblEventLevel for the period relationship and its EventPeriod key.
    ''' </summary>
    Private Sub FixuptblEventPeriod(previousValue As tblEventPeriod)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEvents.Contains(Me)) Then
            previousValue.tblEvents.Remove(Me)
        End If

        If (Me.tblEventPeriod IsNot Nothing) Then
            If Not Me.tblEventPeriod.tblEvents.Contains(Me) Then
                Me.tblEventPeriod.tblEvents.Add(Me)
            End If
            EventPeriod = Me.tblEventPeriod.EventPeriod
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEventPeriod") AndAlso ChangeTracker.OriginalValues("tblEventPeriod") Is Me.tblEventPeriod Then
                ChangeTracker.OriginalValues.Remove("tblEventPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblEventPeriod", previousValue)
            End If
            If Me.tblEventPeriod IsNot Nothing AndAlso Not Me.tblEventPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEventPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblEventLevel for the type relationship and its EventType key.
    ''' </summary>
    Private Sub FixuptblEventType(previousValue As tblEventType)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEvents.Contains(Me)) Then
            previousValue.tblEvents.Remove(Me)
        End If

        If (Me.tblEventType IsNot Nothing) Then
            If Not Me.tblEventType.tblEvents.Contains(Me) Then
                Me.tblEventType.tblEvents.Add(Me)
            End If
            EventType = Me.tblEventType.EventType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEventType") AndAlso ChangeTracker.OriginalValues("tblEventType") Is Me.tblEventType Then
                ChangeTracker.OriginalValues.Remove("tblEventType")
            Else
                ChangeTracker.RecordOriginalValue("tblEventType", previousValue)
            End If
            If Me.tblEventType IsNot Nothing AndAlso Not Me.tblEventType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblEventType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblEventLevel, except that the key copied into LedgerCode is the parent's
    ''' LedgerCodeId.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEvents.Contains(Me)) Then
            previousValue.tblEvents.Remove(Me)
        End If

        If (Me.tblLedgerCode IsNot Nothing) Then
            If Not Me.tblLedgerCode.tblEvents.Contains(Me) Then
                Me.tblLedgerCode.tblEvents.Add(Me)
            End If
            LedgerCode = Me.tblLedgerCode.LedgerCodeId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Media version of the Fixup steps with an extra skipKeys flag. When the media reference is
    ''' cleared and skipKeys is False, the EventImage key is cleared too; the property setter passes
    ''' only previousValue, so that is what happens there. Example: setting tblMediaByEventImage to
    ''' Nothing sets EventImage to Nothing, whose setter finds no attached media and stops.
    ''' </summary>
    Private Sub FixuptblMediaByEventImage(previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEventByEventImage.Contains(Me)) Then
            previousValue.tblEventByEventImage.Remove(Me)
        End If

        If (tblMediaByEventImage IsNot Nothing) Then
            If Not tblMediaByEventImage.tblEventByEventImage.Contains(Me) Then
                tblMediaByEventImage.tblEventByEventImage.Add(Me)
            End If
            EventImage = tblMediaByEventImage.MediaID
        ElseIf Not skipKeys Then
            ' The EventImage setter called here sees tblMediaByEventImage already Nothing, so it
            ' does not re-enter this method.
            EventImage = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByEventImage") AndAlso ChangeTracker.OriginalValues("tblMediaByEventImage") Is tblMediaByEventImage Then
                ChangeTracker.OriginalValues.Remove("tblMediaByEventImage")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByEventImage", previousValue)
            End If
            If tblMediaByEventImage IsNot Nothing AndAlso Not tblMediaByEventImage.ChangeTracker.ChangeTrackingEnabled Then
                tblMediaByEventImage.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as FixuptblMediaByEventImage for the Partner1Image role and its tblEventByPartner1Image
    ''' collection.
    ''' </summary>
    Private Sub FixuptblMediaByPartner1Image(previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEventByPartner1Image.Contains(Me)) Then
            previousValue.tblEventByPartner1Image.Remove(Me)
        End If

        If (tblMediaByPartner1Image IsNot Nothing) Then
            If Not tblMediaByPartner1Image.tblEventByPartner1Image.Contains(Me) Then
                tblMediaByPartner1Image.tblEventByPartner1Image.Add(Me)
            End If
            Partner1Image = tblMediaByPartner1Image.MediaID
        ElseIf Not skipKeys Then
            Partner1Image = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByPartner1Image") AndAlso ChangeTracker.OriginalValues("tblMediaByPartner1Image") Is tblMediaByPartner1Image Then
                ChangeTracker.OriginalValues.Remove("tblMediaByPartner1Image")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByPartner1Image", previousValue)
            End If
            If tblMediaByPartner1Image IsNot Nothing AndAlso Not tblMediaByPartner1Image.ChangeTracker.ChangeTrackingEnabled Then
                tblMediaByPartner1Image.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as FixuptblMediaByEventImage for the Partner2Image role and its tblEventByPartner2Image
    ''' collection.
    ''' </summary>
    Private Sub FixuptblMediaByPartner2Image(previousValue As tblMedia, Optional skipKeys As Boolean = False)
        If IsDeserializing() Then Return
        If (previousValue IsNot Nothing AndAlso previousValue.tblEventByPartner2Image.Contains(Me)) Then
            previousValue.tblEventByPartner2Image.Remove(Me)
        End If

        If (tblMediaByPartner2Image IsNot Nothing) Then
            If Not tblMediaByPartner2Image.tblEventByPartner2Image.Contains(Me) Then
                tblMediaByPartner2Image.tblEventByPartner2Image.Add(Me)
            End If
            Partner2Image = tblMediaByPartner2Image.MediaID
        ElseIf Not skipKeys Then
            Partner2Image = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblMediaByPartner2Image") AndAlso ChangeTracker.OriginalValues("tblMediaByPartner2Image") Is tblMediaByPartner2Image Then
                ChangeTracker.OriginalValues.Remove("tblMediaByPartner2Image")
            Else
                ChangeTracker.RecordOriginalValue("tblMediaByPartner2Image", previousValue)
            End If
            If tblMediaByPartner2Image IsNot Nothing AndAlso Not tblMediaByPartner2Image.ChangeTracker.ChangeTrackingEnabled Then
                tblMediaByPartner2Image.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' CollectionChanged handler for the category links. Added children are pointed at this event
    ''' and, when this event is tracked, put under tracking and recorded as collection additions;
    ''' removed children are detached and recorded as removals. A Replace action supplies both
    ''' lists, so both loops run.
    ''' </summary>
    Private Sub FixuptblEventCategoryRelationships(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing() Then Return
        If (e.NewItems IsNot Nothing) Then
            For Each newItem As tblEventCategoryRelationship In e.NewItems
                ' Set for every new item, even one already pointing here, so adding to the
                ' collection alone is enough to give the child its parent link.
                newItem.tblEvent = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventCategoryRelationships", newItem)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each oldItem As tblEventCategoryRelationship In e.OldItems
                ' Cleared only when the child still points at this event, so a child that already
                ' points at another event keeps that parent.
                If ReferenceEquals(oldItem.tblEvent, Me) Then
                    oldItem.tblEvent = Nothing
                End If
                ' Removals are recorded only when this event is tracked; untracked edits leave no
                ' entry in the tracker.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventCategoryRelationships", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblEventCategoryRelationships, for related documents.
    ''' </summary>
    Private Sub FixuptblEventRelatedDocuments(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing() Then Return
        If (e.NewItems IsNot Nothing) Then
            For Each newItem As tblEventRelatedDocument In e.NewItems
                newItem.tblEvent = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventRelatedDocuments", newItem)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each oldItem As tblEventRelatedDocument In e.OldItems
                If ReferenceEquals(oldItem.tblEvent, Me) Then
                    oldItem.tblEvent = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventRelatedDocuments", oldItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblEventCategoryRelationships, for schedules.
    ''' </summary>
    Private Sub FixuptblEventSchedules(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing() Then Return
        If (e.NewItems IsNot Nothing) Then
            For Each newItem As tblEventSchedule In e.NewItems
                newItem.tblEvent = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventSchedules", newItem)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each oldItem As tblEventSchedule In e.OldItems
                If ReferenceEquals(oldItem.tblEvent, Me) Then
                    oldItem.tblEvent = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventSchedules", oldItem)
                End If
            Next
        End If
    End Sub

End Class
End Namespace
