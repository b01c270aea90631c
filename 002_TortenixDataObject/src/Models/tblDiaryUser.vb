' Holds one diary-user record whose scalar properties are all change-tracked: every setter except
' the key's first records the old value in an ObjectChangeTracker, then marks the record Modified
' unless it is Added or Deleted, then raises PropertyChanged. Four navigation properties each
' point at a related parent object, and matching Fixup methods keep both sides in step: they move
' this object between the parents' tblDiaryUsers collections and copy the parent's key into the
' foreign-key property. Foreign-key setters in turn drop a loaded parent whose key no longer
' matches. An IsDeserializing flag, set and cleared by the serializer callbacks, suspends both
' kinds of fixup while a graph is being read. Clone makes a deep copy by a DataContractSerializer
' round trip, while CreateCopy copies only scalar values.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer keep object identity, so the cycles formed by
    ''' parents' tblDiaryUsers collections pointing back here can be written; the KnownType list
    ''' names the four navigation types.
    ''' </summary>
    <Serializable()> <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblDiaryVenue))> _
    <KnownType(GetType(tblTaskResult))> _
    <KnownType(GetType(tblTeacherContractLineDetail))> _
    <KnownType(GetType(tblContact))> _
    Public Class tblDiaryUser
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Defaults go through the public setters, so each one passes the setter's equality check
        ''' first; Nothing on a Guid is Guid.Empty, and 0 and Date.MinValue equal the fields'
        ''' defaults, so of these assignments only the new DiaryUserId actually changes a value and
        ''' raises PropertyChanged.
        ''' </summary>
        Public Sub New()
            DiaryUserId = Guid.NewGuid()
            BreakTime = 0
            ContactId = Nothing
            DiaryVenueId = Nothing
            Duration = 0
            OrgDuration = 0
            OrgStartDateTime = Date.MinValue
            PayAuthorizedBy = Nothing
            PayAuthorizedDate = Nothing
            PayClaimProcessed = Nothing
            StartDateTime = Date.MinValue
            TaskResult = Nothing
            TeacherContractLineDetail = Nothing
            TravelMileage = 0
            TravelTime = 0
        End Sub

#Region "Non Database Properties"

        ''' <summary>
        ''' Not a data member, so it is neither serialized nor copied: a Clone result or
        ''' deserialized object starts with no list, and the getter creates an empty one on first
        ''' read.
        ''' </summary>
        Private m_ConflictingDiaryUserList As List(Of tblDiaryUser)

        ReadOnly Property ConflictingDiaryUserList() As List(Of tblDiaryUser)
            Get
                If m_ConflictingDiaryUserList Is Nothing Then
                    m_ConflictingDiaryUserList = New List(Of tblDiaryUser)
                End If

                Return m_ConflictingDiaryUserList
            End Get
        End Property

        ''' <summary>
        ''' Adds teaching time and break, in minutes, to the start; e.g. start 09:00, Duration 90,
        ''' BreakTime 15 gives 10:45.
        ''' </summary>
        ReadOnly Property EndDateTime() As Date
            Get
                Return StartDateTime.AddMinutes(Duration + BreakTime)
            End Get
        End Property

        ''' <summary>
        ''' Leaves out the break: with the same values, 09:00 plus 90 minutes gives 10:30.
        ''' </summary>
        ReadOnly Property TeachingEndDateTime() As Date
            Get
                Return StartDateTime.AddMinutes(Duration)
            End Get
        End Property

        ''' <summary>
        ''' Reads the loaded tblDiaryVenue object, not DiaryVenueId, so it returns 0 whenever only
        ''' the key is set and the venue object is not attached.
        ''' </summary>
        ReadOnly Property SessionNo() As Int16
            Get
                If tblDiaryVenue Is Nothing Then
                    Return 0
                Else
                    Return tblDiaryVenue.SessionNo
                End If
            End Get
        End Property

        ReadOnly Property SessionMakeUpNo() As Int16
            Get
                If tblDiaryVenue Is Nothing Then
                    Return 0
                Else
                    Return tblDiaryVenue.SessionMakeUpNo
                End If
            End Get
        End Property

        Private m_ActivityPlanDsc As String
        Private m_VenueRoomDsc As String
        Private m_TaskResultDsc As String

        ''' <summary>
        ''' These three description strings are serialized but are plain fields: setting them
        ''' records no original value, raises no PropertyChanged, leaves the tracker state alone,
        ''' and CopyValuesTo does not copy them.
        ''' </summary>
        <DataMember> Public Property ActivityPlanDsc As String
            Get
                Return m_ActivityPlanDsc
            End Get
            Set(value As String)
                m_ActivityPlanDsc = value
            End Set
        End Property

        <DataMember> Public Property VenueRoomDsc As String
            Get
                Return m_VenueRoomDsc
            End Get
            Set(value As String)
                m_VenueRoomDsc = value
            End Set
        End Property

        <DataMember> Public Property TaskResultDsc As String
            Get
                Return m_TaskResultDsc
            End Get
            Set(value As String)
                m_TaskResultDsc = value
            End Set
        End Property

        ''' <summary>
        ''' The new object's constructor makes a fresh key, which CopyValuesTo then overwrites, so
        ''' the copy shares this record's DiaryUserId; navigation objects and description strings
        ''' are not carried over.
        ''' </summary>
        Function CreateCopy() As tblDiaryUser
            CreateCopy = New tblDiaryUser
            Me.CopyValuesTo(CreateCopy, True)
        End Function

        ''' <summary>
        ''' Every assignment goes through the target's setters, so the target records original
        ''' values and raises PropertyChanged for each value that differs. Changing ContactId can
        ''' also detach the target's loaded tblContact when its key no longer matches.
        ''' </summary>
        Sub CopyValuesTo(tblDiaryUser As tblDiaryUser, CopyScheduleForeignKeys As Boolean)

            tblDiaryUser.DiaryUserId = Me.DiaryUserId
            tblDiaryUser.ContactId = Me.ContactId
            tblDiaryUser.BreakTime = Me.BreakTime
            tblDiaryUser.Duration = Me.Duration
            tblDiaryUser.OrgDuration = Me.OrgDuration
            tblDiaryUser.OrgStartDateTime = Me.OrgStartDateTime
            tblDiaryUser.PayAuthorizedBy = Me.PayAuthorizedBy
            tblDiaryUser.PayAuthorizedDate = Me.PayAuthorizedDate
            tblDiaryUser.PayClaimProcessed = Me.PayClaimProcessed
            tblDiaryUser.StartDateTime = Me.StartDateTime
            tblDiaryUser.TaskResult = Me.TaskResult
            tblDiaryUser.TravelMileage = Me.TravelMileage
            tblDiaryUser.TravelTime = Me.TravelTime

            ' When False, the target keeps its own TeacherContractLineDetail and DiaryVenueId.
            If CopyScheduleForeignKeys Then
                tblDiaryUser.TeacherContractLineDetail = Me.TeacherContractLineDetail
                tblDiaryUser.DiaryVenueId = Me.DiaryVenueId
            End If

        End Sub

#End Region

#Region "IObjectWithChangeTracker Implementations"

        ''' <summary>
        ''' Returns the backing field directly, bypassing the property getter.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._diaryUserId
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Diary User"
        End Function

        ''' <summary>
        ''' Lists the tracked scalar properties by their exact property names, the same strings the
        ''' setters pass to RecordOriginalValue. It leaves out the DiaryUserId key and the three
        ''' description strings.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            GetDataboundProperties = New List(Of String)
            GetDataboundProperties.Add("ContactId")
            GetDataboundProperties.Add("DiaryVenueId")
            GetDataboundProperties.Add("TeacherContractLineDetail")
            GetDataboundProperties.Add("TaskResult")
            GetDataboundProperties.Add("PayAuthorizedBy")
            GetDataboundProperties.Add("OrgStartDateTime")
            GetDataboundProperties.Add("StartDateTime")
            GetDataboundProperties.Add("OrgDuration")
            GetDataboundProperties.Add("Duration")
            GetDataboundProperties.Add("PayAuthorizedDate")
            GetDataboundProperties.Add("PayClaimProcessed")
            GetDataboundProperties.Add("BreakTime")
            GetDataboundProperties.Add("TravelTime")
            GetDataboundProperties.Add("TravelMileage")
        End Function

        ''' <summary>
        ''' Matching ignores case through ToLower, so "ContactID" resolves to tblContact.
        ''' PayAuthorizedBy, although a Guid, has no parent type here and falls to Nothing, as does
        ''' any unknown name.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "diaryvenueid"
                    Return GetType(tblDiaryVenue)
                Case "taskresult"
                    Return GetType(tblTaskResult)
                Case "teachercontractlinedetail"
                    Return GetType(tblTeacherContractLineDetail)
                Case "contactid"
                    Return GetType(tblContact)
                Case Else
                    Return Nothing
            End Select
        End Function

        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDiaryUsers"
        End Function

        ''' <summary>
        ''' This entity has no child collections, so every type reaches Case Else and False is
        ''' returned; a Nothing argument fails on the GetType call.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Select Case Entity.GetType()
                Case Else
                    Return False

            End Select

        End Function

        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Select Case Entity.GetType()
                Case Else
                    Return False

            End Select

        End Function

        ''' <summary>
        ''' A serializer round trip copies everything marked DataMember, including the ChangeTracker
        ''' and every navigation object reachable from here, so the result is a deep copy of the
        ''' whole graph. During ReadObject the OnDeserializing and OnDeserialized callbacks suspend
        ''' fixups and then switch tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim DataContractSerializer As New  _
                System.Runtime.Serialization.DataContractSerializer( _
                GetType(tblDiaryUser))

            Using MemoryStream As New System.IO.MemoryStream
                DataContractSerializer.WriteObject(MemoryStream, Me)
                ' WriteObject leaves the stream at its end; without rewinding, ReadObject would
                ' find no data to read.
                MemoryStream.Position = 0
                Return CType(DataContractSerializer.ReadObject(MemoryStream), tblDiaryUser)
            End Using

        End Function

#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property DiaryUserId() As System.Guid
            Get
                Return _diaryUserId
            End Get
            Set(value As System.Guid)
                ' The key may change only while tracking is off or the object is Added. Unlike the
                ' other setters, it records no original value.
                If (Not Object.Equals(_diaryUserId, value)) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property '" & "DiaryUserId" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _diaryUserId = value
                    OnPropertyChanged("DiaryUserId")
                End If
            End Set
        End Property
        Private _diaryUserId As System.Guid

        <DataMember()>
        Public Property ContactId() As System.Guid
            Get
                Return _contactId
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_contactId, value)) Then
                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' holds the value from before this change.
                    ChangeTracker.RecordOriginalValue("ContactId", _contactId)
                    If (Not IsDeserializing) Then
                        ' Drops a loaded contact whose key disagrees with the new one; clearing it
                        ' runs FixuptblContact, which removes this object from that contact's
                        ' tblDiaryUsers. The check is skipped while deserializing, because member
                        ' order could bring the key before its navigation object.
                        If (Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value)) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    _contactId = value
                    OnPropertyChanged("ContactId")
                End If
            End Set
        End Property
        Private _contactId As System.Guid

        <DataMember()>
        Public Property DiaryVenueId() As System.Guid
            Get
                Return _diaryVenueId
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_diaryVenueId, value)) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueId", _diaryVenueId)
                    If (Not IsDeserializing) Then
                        ' Same rule as ContactId: a loaded venue with a different key is detached,
                        ' and its fixup takes this object out of that venue's list.
                        If (Me.tblDiaryVenue IsNot Nothing AndAlso Not Object.Equals(Me.tblDiaryVenue.DiaryVenueId, value)) Then
                            Me.tblDiaryVenue = Nothing
                        End If
                    End If
                    _diaryVenueId = value
                    OnPropertyChanged("DiaryVenueId")
                End If
            End Set
        End Property
        Private _diaryVenueId As System.Guid

        <DataMember()>
        Public Property TeacherContractLineDetail() As System.Guid
            Get
                Return _teacherContractLineDetail
            End Get
            Set(value As System.Guid)
                If (Not Object.Equals(_teacherContractLineDetail, value)) Then
                    ChangeTracker.RecordOriginalValue("TeacherContractLineDetail", _teacherContractLineDetail)
                    If (Not IsDeserializing) Then
                        ' A loaded contract line whose key differs from the new value is detached
                        ' here, with the same fixup as above.
                        If (Me.tblTeacherContractLineDetail IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacherContractLineDetail.TeacherContractLineDetail, value)) Then
                            Me.tblTeacherContractLineDetail = Nothing
                        End If
                    End If
                    _teacherContractLineDetail = value
                    OnPropertyChanged("TeacherContractLineDetail")
                End If
            End Set
        End Property
        Private _teacherContractLineDetail As System.Guid

        <DataMember()>
        Public Property TaskResult() As System.Nullable(Of System.Guid)
            Get
                Return _taskResult
            End Get
            Set(value As System.Nullable(Of System.Guid))
                ' For a Nullable value, Object.Equals treats two Nothing values as equal, so
                ' setting Nothing over Nothing records nothing.
                If (Not Object.Equals(_taskResult, value)) Then
                    ChangeTracker.RecordOriginalValue("TaskResult", _taskResult)
                    If (Not IsDeserializing) Then
                        If (Me.tblTaskResult IsNot Nothing AndAlso Not Object.Equals(Me.tblTaskResult.TaskResult, value)) Then
                            Me.tblTaskResult = Nothing
                        End If
                    End If
                    _taskResult = value
                    OnPropertyChanged("TaskResult")
                End If
            End Set
        End Property
        Private _taskResult As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property PayAuthorizedBy() As System.Nullable(Of System.Guid)
            Get
                Return _payAuthorizedBy
            End Get
            Set(value As System.Nullable(Of System.Guid))
                ' There is no navigation object for this key, so the setter only records and
                ' notifies.
                If (Not Object.Equals(_payAuthorizedBy, value)) Then
                    ChangeTracker.RecordOriginalValue("PayAuthorizedBy", _payAuthorizedBy)
                    _payAuthorizedBy = value
                    OnPropertyChanged("PayAuthorizedBy")
                End If
            End Set
        End Property
        Private _payAuthorizedBy As System.Nullable(Of System.Guid)

        <DataMember()>
        Public Property OrgStartDateTime() As System.DateTime
            Get
                Return _orgStartDateTime
            End Get
            Set(value As System.DateTime)
                If (Not Object.Equals(_orgStartDateTime, value)) Then
                    ChangeTracker.RecordOriginalValue("OrgStartDateTime", _orgStartDateTime)
                    _orgStartDateTime = value
                    OnPropertyChanged("OrgStartDateTime")
                End If
            End Set
        End Property
        Private _orgStartDateTime As System.DateTime

        <DataMember()>
        Public Property StartDateTime() As System.DateTime
            Get
                Return _startDateTime
            End Get
            Set(value As System.DateTime)
                If (Not Object.Equals(_startDateTime, value)) Then
                    ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
                    _startDateTime = value
                    OnPropertyChanged("StartDateTime")
                End If
            End Set
        End Property
        Private _startDateTime As System.DateTime

        <DataMember()>
        Public Property OrgDuration() As System.Int16
            Get
                Return _orgDuration
            End Get
            Set(value As System.Int16)
                If (Not Object.Equals(_orgDuration, value)) Then
                    ChangeTracker.RecordOriginalValue("OrgDuration", _orgDuration)
                    _orgDuration = value
                    OnPropertyChanged("OrgDuration")
                End If
            End Set
        End Property
        Private _orgDuration As System.Int16

        <DataMember()>
        Public Property Duration() As System.Int16
            Get
                Return _duration
            End Get
            Set(value As System.Int16)
                If (Not Object.Equals(_duration, value)) Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property
        Private _duration As System.Int16

        <DataMember()>
        Public Property PayAuthorizedDate() As System.Nullable(Of System.DateTime)
            Get
                Return _payAuthorizedDate
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If (Not Object.Equals(_payAuthorizedDate, value)) Then
                    ChangeTracker.RecordOriginalValue("PayAuthorizedDate", _payAuthorizedDate)
                    _payAuthorizedDate = value
                    OnPropertyChanged("PayAuthorizedDate")
                End If
            End Set
        End Property
        Private _payAuthorizedDate As System.Nullable(Of System.DateTime)

        <DataMember()>
        Public Property PayClaimProcessed() As System.Nullable(Of System.DateTime)
            Get
                Return _payClaimProcessed
            End Get
            Set(value As System.Nullable(Of System.DateTime))
                If (Not Object.Equals(_payClaimProcessed, value)) Then
                    ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)
                    _payClaimProcessed = value
                    OnPropertyChanged("PayClaimProcessed")
                End If
            End Set
        End Property
        Private _payClaimProcessed As System.Nullable(Of System.DateTime)

        <DataMember()>
        Public Property BreakTime() As System.Int16
            Get
                Return _breakTime
            End Get
            Set(value As System.Int16)
                If (Not Object.Equals(_breakTime, value)) Then
                    ChangeTracker.RecordOriginalValue("BreakTime", _breakTime)
                    _breakTime = value
                    OnPropertyChanged("BreakTime")
                End If
            End Set
        End Property
        Private _breakTime As System.Int16

        <DataMember()>
        Public Property TravelTime() As System.Int16
            Get
                Return _travelTime
            End Get
            Set(value As System.Int16)
                If (Not Object.Equals(_travelTime, value)) Then
                    ChangeTracker.RecordOriginalValue("TravelTime", _travelTime)
                    _travelTime = value
                    OnPropertyChanged("TravelTime")
                End If
            End Set
        End Property
        Private _travelTime As System.Int16

        <DataMember()>
        Public Property TravelMileage() As System.Single
            Get
                Return _travelMileage
            End Get
            Set(value As System.Single)
                If (Not Object.Equals(_travelMileage, value)) Then
                    ChangeTracker.RecordOriginalValue("TravelMileage", _travelMileage)
                    _travelMileage = value
                    OnPropertyChanged("TravelMileage")
                End If
            End Set
        End Property
        Private _travelMileage As System.Single

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblDiaryVenue() As tblDiaryVenue
            Get
                Return _tblDiaryVenue
            End Get
            Set(value As tblDiaryVenue)
                ' Compares references, so assigning the same instance again does nothing, but a
                ' different instance with the same key still runs the full fixup.
                If (Not Object.ReferenceEquals(_tblDiaryVenue, value)) Then
                    Dim previousValue As tblDiaryVenue = _tblDiaryVenue
                    ' The field is stored before the fixup runs, because FixuptblDiaryVenue reads
                    ' the new parent through the property and needs the old one only as
                    ' previousValue.
                    _tblDiaryVenue = value
                    FixuptblDiaryVenue(previousValue)
                    OnNavigationPropertyChanged("tblDiaryVenue")
                End If
            End Set
        End Property
        Private _tblDiaryVenue As tblDiaryVenue

        <DataMember()>
        Public Property tblTaskResult() As tblTaskResult
            Get
                Return _tblTaskResult
            End Get
            Set(value As tblTaskResult)
                If (Not Object.ReferenceEquals(_tblTaskResult, value)) Then
                    Dim previousValue As tblTaskResult = _tblTaskResult
                    _tblTaskResult = value
                    FixuptblTaskResult(previousValue)
                    OnNavigationPropertyChanged("tblTaskResult")
                End If
            End Set
        End Property
        Private _tblTaskResult As tblTaskResult

        <DataMember()>
        Public Property tblTeacherContractLineDetail() As tblTeacherContractLineDetail
            Get
                Return _tblTeacherContractLineDetail
            End Get
            Set(value As tblTeacherContractLineDetail)
                If (Not Object.ReferenceEquals(_tblTeacherContractLineDetail, value)) Then
                    Dim previousValue As tblTeacherContractLineDetail = _tblTeacherContractLineDetail
                    _tblTeacherContractLineDetail = value
                    FixuptblTeacherContractLineDetail(previousValue)
                    OnNavigationPropertyChanged("tblTeacherContractLineDetail")
                End If
            End Set
        End Property
        Private _tblTeacherContractLineDetail As tblTeacherContractLineDetail

        <DataMember()>
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(value As tblContact)
                If (Not Object.ReferenceEquals(_tblContact, value)) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

#End Region

        ''' <summary>
        ''' Added and Deleted are kept as they are, so a new record is not reported as Modified and
        ''' a deleted one is not revived; any other state becomes Modified before listeners hear of
        ''' the change.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)

            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' Navigation changes leave the tracker state alone; their fixups record the old parent as
        ''' an original value instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

        End Sub

        ''' <summary>
        ''' The event is Private and reachable only through the interface, so listeners must attach
        ''' through an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created lazily on first read, so any setter call, even from the constructor, has
                ' a tracker to record into; the handler is attached at creation.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves with the tracker, so only the current tracker's state changes
                ' reach HandleObjectStateChanging, and a replaced tracker no longer calls back
                ' into this object.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' The field is skipped by formatter-based serialization under the Serializable attribute;
        ''' the tracker travels as the ChangeTracker data member instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' When the record moves to Deleted, its parent links are cleared, and each fixup
            ' removes this object from that parent's tblDiaryUsers.
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Tracking is switched on after every deserialization, Clone included, so the result
            ' starts out tracked and its key is then locked unless its state is Added.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each Nothing assignment runs the matching fixup, which removes this object from the old
        ''' parent's collection. Only FixuptblTaskResult also clears its foreign key; the three Guid
        ''' keys keep their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDiaryVenue = Nothing
            Me.tblTaskResult = Nothing
            Me.tblTeacherContractLineDetail = Nothing
            Me.tblContact = Nothing
        End Sub

        Private Sub FixuptblDiaryVenue(previousValue As tblDiaryVenue)
            ' While a graph is being read, the serializer fills both ends of each relationship
            ' itself, so collections and keys are left alone until OnDeserialized.
            If (IsDeserializing) Then
                Return
            End If

            ' Checking Contains first means removal happens only when this object really is in the
            ' old parent's list.
            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryUsers.Contains(Me)) Then
                previousValue.tblDiaryUsers.Remove(Me)
            End If

            If (tblDiaryVenue IsNot Nothing) Then
                ' The Contains check keeps this object from being listed twice in the new parent's
                ' collection.
                If (Not tblDiaryVenue.tblDiaryUsers.Contains(Me)) Then
                    tblDiaryVenue.tblDiaryUsers.Add(Me)
                End If
                ' The venue's key is copied here; the DiaryVenueId setter then sees a matching
                ' loaded venue and keeps it.
                DiaryVenueId = tblDiaryVenue.DiaryVenueId
            End If

            ' If the parent is set back to the object already recorded as original, the record is
            ' dropped, which cancels the change. Example: venue A to B records A; B back to A
            ' finds A recorded and removes it.
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblDiaryVenue") AndAlso ChangeTracker.OriginalValues("tblDiaryVenue") Is tblDiaryVenue) Then
                    ChangeTracker.OriginalValues.Remove("tblDiaryVenue")
                Else
                    ChangeTracker.RecordOriginalValue("tblDiaryVenue", previousValue)
                End If
                ' A parent attached to a tracked entity is put under tracking too, so its own
                ' later changes are recorded.
                If (tblDiaryVenue IsNot Nothing AndAlso Not tblDiaryVenue.ChangeTracker.ChangeTrackingEnabled) Then
                    tblDiaryVenue.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys, False unless a caller passes it, decides whether clearing the navigation also
        ''' clears TaskResult; no caller here passes True.
        ''' </summary>
        Private Sub FixuptblTaskResult(previousValue As tblTaskResult, Optional skipKeys As Boolean = False)
            If (IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryUsers.Contains(Me)) Then
                previousValue.tblDiaryUsers.Remove(Me)
            End If

            If (tblTaskResult IsNot Nothing) Then
                If (Not tblTaskResult.tblDiaryUsers.Contains(Me)) Then
                    tblTaskResult.tblDiaryUsers.Add(Me)
                End If
                ' After this copy the TaskResult setter finds a matching loaded object and keeps
                ' it.
                TaskResult = tblTaskResult.TaskResult
            ElseIf (Not skipKeys) Then
                TaskResult = Nothing
            End If

            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblTaskResult") AndAlso ChangeTracker.OriginalValues("tblTaskResult") Is tblTaskResult) Then
                    ChangeTracker.OriginalValues.Remove("tblTaskResult")
                Else
                    ChangeTracker.RecordOriginalValue("tblTaskResult", previousValue)
                End If
                If (tblTaskResult IsNot Nothing AndAlso Not tblTaskResult.ChangeTracker.ChangeTrackingEnabled) Then
                    tblTaskResult.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblTeacherContractLineDetail(previousValue As tblTeacherContractLineDetail)
            If (IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryUsers.Contains(Me)) Then
                previousValue.tblDiaryUsers.Remove(Me)
            End If

            If (tblTeacherContractLineDetail IsNot Nothing) Then
                If (Not tblTeacherContractLineDetail.tblDiaryUsers.Contains(Me)) Then
                    tblTeacherContractLineDetail.tblDiaryUsers.Add(Me)
                End If
                ' The key is copied from the new parent, so the TeacherContractLineDetail setter
                ' finds them equal and keeps the navigation object.
                TeacherContractLineDetail = tblTeacherContractLineDetail.TeacherContractLineDetail
            End If

            If (ChangeTracker.ChangeTrackingEnabled) Then
                If (ChangeTracker.OriginalValues.ContainsKey("tblTeacherContractLineDetail") AndAlso ChangeTracker.OriginalValues("tblTeacherContractLineDetail") Is tblTeacherContractLineDetail) Then
                    ChangeTracker.OriginalValues.Remove("tblTeacherContractLineDetail")
                Else
                    ChangeTracker.RecordOriginalValue("tblTeacherContractLineDetail", previousValue)
                End If
                If (tblTeacherContractLineDetail IsNot Nothing AndAlso Not tblTeacherContractLineDetail.ChangeTracker.ChangeTrackingEnabled) Then
                    tblTeacherContractLineDetail.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblContact(previousValue As tblContact)
            If (IsDeserializing) Then
                Return
            End If

            If (previousValue IsNot Nothing AndAlso previousValue.tblDiaryUsers.Contains(Me)) Then
                previousValue.tblDiaryUsers.Remove(Me)
            End If

            If (tblContact IsNot Nothing) Then
                If (Not tblContact.tblDiaryUsers.Contains(Me)) Then
                    tblContact.tblDiaryUsers.Add(Me)
                End If
                ' ContactId is copied from the new contact, so the ContactId setter finds the
                ' loaded contact's key already equal and does not detach it.
                ContactId = tblContact.ContactID
            End If

            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' Works as in the other fixups: returning to the recorded original contact removes
                ' the entry, and any other change records the contact that was replaced.
                If (ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact) Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If (tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled) Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
