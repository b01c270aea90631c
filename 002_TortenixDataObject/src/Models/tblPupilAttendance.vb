' Defines a change-tracked, serializable attendance entity that links to a diary venue, a pupil
' tuition detail and an optional register key, and stores notes plus four Int16 offset and
' duration values. Scalar setters record the old value with the ObjectChangeTracker and mark the
' object Modified. Foreign-key setters unlink a parent whose key no longer matches, and each
' navigation setter runs a fixup that keeps the parent's tblPupilAttendances collection and the
' foreign key in step. Fixups are skipped between the OnDeserializing and OnDeserialized
' callbacks. The constructor issues a fresh key, and CreateCopy and CopyValuesTo copy the scalar
' values through the same tracked setters.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject
Imports Newtonsoft.Json


Namespace Models

    ''' <summary>
    ''' IsReference:=True lets the serializer write shared objects and the parent-to-child cycles
    ''' once each; the three KnownType entries admit the parent types into the graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDiaryVenue))>
    <KnownType(GetType(tblPupilTuitionDetail))>
    <KnownType(GetType(tblRegisterKey))>
    Public Class tblPupilAttendance
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


        Private _diaryVenueId As Guid
        Private _pupilTuitionDetail As Guid
        Private _notes As String
        Private _offset As Int16
        Private _duration As Int16
        ''' <summary>
        ''' Nullable, unlike the other two foreign keys, so an attendance can exist without a
        ''' register key; FixuptblRegisterKey relies on this when it sets the key to Nothing.
        ''' </summary>
        Private _registerKey? As Guid
        ''' <summary>
        ''' Backing field of the entity key, given a new Guid by the constructor.
        ''' </summary>
        Private _pupilAttendance As Guid
        ''' <summary>
        ''' Stored independently of _duration and _offset; nothing in this class derives one pair
        ''' from the other.
        ''' </summary>
        Private _orgDuration As Int16
        Private _orgOffset As Int16


#Region "Key property"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _pupilAttendance
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Pupil Attendance"

        End Function

        ''' <summary>
        ''' Returns a new list on each call. The key PupilAttendance and the navigation properties
        ''' are left out; the eight scalar columns are listed in a fixed order.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim oList As New List(Of String)
            oList.Add("DiaryVenueId")
            oList.Add("PupilTuitionDetail")
            oList.Add("Notes")
            oList.Add("Offset")
            oList.Add("Duration")
            oList.Add("RegisterKey")
            oList.Add("OrgDuration")
            oList.Add("OrgOffset")
            Return oList
        End Function

        ''' <summary>
        ''' The match ignores case; an unknown name returns Nothing, and a Nothing argument throws
        ''' NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "diaryvenueid"
                    Return GetType(tblDiaryVenue)
                Case "pupiltuitiondetail"
                    Return GetType(tblPupilTuitionDetail)
                Case "registerkey"
                    Return GetType(tblRegisterKey)
            End Select

            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPupilAttendances"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType
            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Deep copy by a DataContractSerializer round trip through memory. Linked parents and the
        ''' tracker are copied as well, and OnDeserializedMethod leaves tracking enabled on the
        ''' copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblPupilAttendance))
            Using mem As New System.IO.MemoryStream
                dcs.WriteObject(mem, Me)
                ' Rewinds the stream so that ReadObject reads from the start of what was just
                ' written.
                mem.Position = 0
                Return DirectCast(dcs.ReadObject(mem), tblPupilAttendance)
            End Using

        End Function

#End Region

#Region "Primitive Properties"

        <DataMember()>
        Public Property DiaryVenueId() As Guid

            Get
                Return _diaryVenueId
            End Get
            Set(value As Guid)
                If Not Object.Equals(_diaryVenueId, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueId", _diaryVenueId)
                    ' Skipped during deserialization, because the venue and this key are restored
                    ' independently and must not unlink each other.
                    If Not IsDeserializing Then
                        ' A venue with another key is unlinked, which removes this entity from its
                        ' tblPupilAttendances. When FixuptblDiaryVenue sets the key from the venue
                        ' itself, the keys agree and the link stays.
                        If tblDiaryVenue IsNot Nothing AndAlso Not Object.Equals(tblDiaryVenue.DiaryVenueId, value) Then
                            tblDiaryVenue = Nothing
                        End If
                    End If
                    _diaryVenueId = value
                    OnPropertyChanged("DiaryVenueId")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PupilTuitionDetail() As Guid

            Get
                Return _pupilTuitionDetail
            End Get
            Set(value As Guid)
                If Not Object.Equals(_pupilTuitionDetail, value) Then
                    ChangeTracker.RecordOriginalValue("PupilTuitionDetail", _pupilTuitionDetail)
                    If Not IsDeserializing Then
                        If tblPupilTuitionDetail IsNot Nothing AndAlso Not Object.Equals(tblPupilTuitionDetail.PupilTuitionDetail, value) Then
                            tblPupilTuitionDetail = Nothing
                        End If
                    End If
                    _pupilTuitionDetail = value
                    OnPropertyChanged("PupilTuitionDetail")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Notes() As String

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

        ''' <summary>
        ''' Int16 holds values from -32768 to 32767; a larger number passed in from a wider type
        ''' fails at conversion before this setter runs.
        ''' </summary>
        <DataMember()>
        Public Property Offset() As Int16

            Get
                Return _offset
            End Get
            Set(value As Int16)
                If Not Object.Equals(_offset, value) Then
                    ChangeTracker.RecordOriginalValue("Offset", _offset)
                    _offset = value
                    OnPropertyChanged("Offset")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Duration() As Int16

            Get
                Return _duration
            End Get
            Set(value As Int16)
                If Not Object.Equals(_duration, value) Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Example: RegisterKey holds A and tblRegisterKey points at A, and the key is set to B.
        ''' The nested tblRegisterKey = Nothing runs FixuptblRegisterKey, which first sets
        ''' RegisterKey to Nothing, recording A and raising the event. The outer setter then records
        ''' Nothing and assigns B, so the property ends at B after two change events.
        ''' </summary>
        <DataMember()>
        Public Property RegisterKey() As Guid?

            Get
                Return _registerKey
            End Get
            Set(value As Guid?)
                If Not Object.Equals(_registerKey, value) Then
                    ChangeTracker.RecordOriginalValue("RegisterKey", _registerKey)
                    If Not IsDeserializing Then
                        If tblRegisterKey IsNot Nothing AndAlso Not Object.Equals(tblRegisterKey.RegisterKey, value) Then
                            tblRegisterKey = Nothing
                        End If
                    End If
                    _registerKey = value
                    OnPropertyChanged("RegisterKey")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PupilAttendance() As Guid


            Get
                Return _pupilAttendance
            End Get
            Set(value As Guid)
                If Not Object.Equals(_pupilAttendance, value) Then
                    ' Changing the key is allowed only while tracking is off or the object is
                    ' Added; otherwise InvalidOperationException is thrown and nothing is
                    ' assigned.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'PupilAttendance' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If

                    _pupilAttendance = value
                    OnPropertyChanged("PupilAttendance")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OrgDuration() As Int16

            Get
                Return _orgDuration
            End Get
            Set(value As Int16)
                If Not Object.Equals(_orgDuration, value) Then
                    ChangeTracker.RecordOriginalValue("OrgDuration", _orgDuration)
                    _orgDuration = value
                    OnPropertyChanged("OrgDuration")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property OrgOffset() As Int16

            Get
                Return _orgOffset
            End Get
            Set(value As Int16)
                If Not Object.Equals(_orgOffset, value) Then
                    ChangeTracker.RecordOriginalValue("OrgOffset", _orgOffset)
                    _orgOffset = value
                    OnPropertyChanged("OrgOffset")
                End If
            End Set
        End Property


#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Compared by reference, so another instance with the same DiaryVenueId still triggers the
        ''' fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblDiaryVenue As tblDiaryVenue
            Get
                Return _tblDiaryVenue
            End Get
            Set(value As tblDiaryVenue)
                If Not ReferenceEquals(_tblDiaryVenue, value) Then
                    Dim previousValue = _tblDiaryVenue
                    _tblDiaryVenue = value
                    FixuptblDiaryVenue(previousValue)
                    OnNavigationPropertyChanged("tblDiaryVenue")
                End If
            End Set
        End Property
        Private _tblDiaryVenue As tblDiaryVenue

        <DataMember()>
        Public Property tblPupilTuitionDetail As tblPupilTuitionDetail
            Get
                Return _tblPupilTuitionDetail
            End Get
            Set(value As tblPupilTuitionDetail)
                If Not ReferenceEquals(_tblPupilTuitionDetail, value) Then
                    Dim previousValue = _tblPupilTuitionDetail
                    _tblPupilTuitionDetail = value
                    FixuptblPupilTuitionDetail(previousValue)
                    OnNavigationPropertyChanged("tblPupilTuitionDetail")
                End If
            End Set
        End Property
        Private _tblPupilTuitionDetail As tblPupilTuitionDetail

        <DataMember()>
        Public Property tblRegisterKey As tblRegisterKey
            Get
                Return _tblRegisterKey
            End Get
            Set(value As tblRegisterKey)
                If Not ReferenceEquals(_tblRegisterKey, value) Then
                    Dim previousValue = _tblRegisterKey
                    _tblRegisterKey = value
                    FixuptblRegisterKey(previousValue)
                    OnNavigationPropertyChanged("tblRegisterKey")
                End If
            End Set
        End Property
        Private _tblRegisterKey As tblRegisterKey

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added and Deleted are kept, so a new or removed attendance is not downgraded to
        ''' Modified. All other states become Modified, and the event is always raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises only the event; any state change comes from the foreign-key setter that the fixup
        ''' calls.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created lazily with the deleted-state handler attached, so setters and the constructor
        ''' always find a tracker.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaching from the old tracker stops it from clearing this entity's links after
                ' replacement.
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
        ''' Excluded only from Serializable-attribute formatters; the DataMember property still
        ''' carries the tracker through DataContractSerializer, which Clone uses.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' On a move to Deleted, all three links are cleared, and their fixups take this entity out
        ''' of each parent collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before members are restored, so setters skip unlinking and fixups while the
            ' graph is incomplete.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Enabled after restoration, so the restored values are not recorded as changes.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clearing the register key link also sets RegisterKey to Nothing, while DiaryVenueId and
        ''' PupilTuitionDetail keep their last values, because their fixups have no branch for a
        ''' missing parent.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDiaryVenue = Nothing
            Me.tblPupilTuitionDetail = Nothing
            Me.tblRegisterKey = Nothing
        End Sub

#End Region

#Region "Associations"

        ''' <summary>
        ''' Moves the entity from the previous venue's collection to the new one, adding it at most
        ''' once, and then copies the venue key into DiaryVenueId.
        ''' </summary>
        Private Sub FixuptblDiaryVenue(previousValue As tblDiaryVenue)
            ' Nothing is fixed up while the serializer rebuilds the graph, since it restores both
            ' ends of the link itself.
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilAttendances.Contains(Me) Then
                previousValue.tblPupilAttendances.Remove(Me)
            End If

            If tblDiaryVenue IsNot Nothing Then
                If Not tblDiaryVenue.tblPupilAttendances.Contains(Me) Then
                    tblDiaryVenue.tblPupilAttendances.Add(Me)
                End If

                DiaryVenueId = tblDiaryVenue.DiaryVenueId
            End If

            ' The original-value entry is dropped when the linked venue is the same instance as
            ' the stored original, which means the change has been undone; otherwise the previous
            ' venue is recorded. A venue that is not yet tracked is then started.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDiaryVenue") AndAlso ChangeTracker.OriginalValues("tblDiaryVenue") Is tblDiaryVenue Then
                    ChangeTracker.OriginalValues.Remove("tblDiaryVenue")
                Else
                    ChangeTracker.RecordOriginalValue("tblDiaryVenue", previousValue)
                End If
                If tblDiaryVenue IsNot Nothing AndAlso Not tblDiaryVenue.ChangeTracker.ChangeTrackingEnabled Then
                    tblDiaryVenue.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Applies the same steps as FixuptblDiaryVenue to the tuition detail link and its
        ''' PupilTuitionDetail key.
        ''' </summary>
        Private Sub FixuptblPupilTuitionDetail(previousValue As tblPupilTuitionDetail)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilAttendances.Contains(Me) Then
                previousValue.tblPupilAttendances.Remove(Me)
            End If

            If tblPupilTuitionDetail IsNot Nothing Then
                If Not tblPupilTuitionDetail.tblPupilAttendances.Contains(Me) Then
                    tblPupilTuitionDetail.tblPupilAttendances.Add(Me)
                End If

                PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupilTuitionDetail") AndAlso ChangeTracker.OriginalValues("tblPupilTuitionDetail") Is tblPupilTuitionDetail Then
                    ChangeTracker.OriginalValues.Remove("tblPupilTuitionDetail")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupilTuitionDetail", previousValue)
                End If
                If tblPupilTuitionDetail IsNot Nothing AndAlso Not tblPupilTuitionDetail.ChangeTracker.ChangeTrackingEnabled Then
                    tblPupilTuitionDetail.StartTracking()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Like the other fixups, except that the foreign key is nullable. Unlinking clears
        ''' RegisterKey unless skipKeys is True, in which case the key value stays while the parent
        ''' reference is gone.
        ''' </summary>
        Private Sub FixuptblRegisterKey(previousValue As tblRegisterKey, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilAttendances.Contains(Me) Then
                previousValue.tblPupilAttendances.Remove(Me)
            End If

            If tblRegisterKey IsNot Nothing Then
                If Not tblRegisterKey.tblPupilAttendances.Contains(Me) Then
                    tblRegisterKey.tblPupilAttendances.Add(Me)
                End If

                ' Goes through the RegisterKey setter, which keeps this link because the keys now
                ' agree, and records the old key.
                RegisterKey = tblRegisterKey.RegisterKey
            ElseIf Not skipKeys Then
                RegisterKey = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblRegisterKey") AndAlso ChangeTracker.OriginalValues("tblRegisterKey") Is tblRegisterKey Then
                    ChangeTracker.OriginalValues.Remove("tblRegisterKey")
                Else
                    ChangeTracker.RecordOriginalValue("tblRegisterKey", previousValue)
                End If
                If tblRegisterKey IsNot Nothing AndAlso Not tblRegisterKey.ChangeTracker.ChangeTrackingEnabled Then
                    tblRegisterKey.StartTracking()
                End If
            End If

        End Sub


#End Region

        ''' <summary>
        ''' Every assignment goes through a tracked setter on a tracker that is created here. Only
        ''' assignments that change a value record anything and mark the object.
        ''' </summary>
        Public Sub New()

            ' The key is assigned first; the setter accepts it only if the fresh tracker has
            ' tracking off or is in the Added state.
            PupilAttendance = Guid.NewGuid
            DiaryVenueId = Nothing
            PupilTuitionDetail = Nothing
            Duration = 0
            Offset = 0
            Notes = ""
            OrgOffset = 0
            OrgDuration = 0
            RegisterKey = Nothing

        End Sub

        ''' <summary>
        ''' Copies only the scalar values into a new object, key included; navigation links,
        ''' collections and tracker state are not copied, so the copy has no parent links.
        ''' </summary>
        Public Function CreateCopy() As tblPupilAttendance

            Dim obj As New tblPupilAttendance

            obj.PupilAttendance = PupilAttendance
            obj.DiaryVenueId = DiaryVenueId
            obj.PupilTuitionDetail = PupilTuitionDetail
            obj.Duration = Duration
            obj.Offset = Offset
            obj.Notes = Notes
            obj.RegisterKey = RegisterKey
            obj.OrgOffset = OrgOffset
            obj.OrgDuration = OrgDuration

            Return obj
        End Function

        ''' <summary>
        ''' Overwrites the target through its own setters, so the target records the changes on its
        ''' own tracker. The key is copied first, so on a tracked target that is not Added and has a
        ''' different key, the InvalidOperationException comes before any other value is copied.
        ''' </summary>
        Public Sub CopyValuesTo(ByVal tblPupilAttendance As tblPupilAttendance)
            tblPupilAttendance.PupilAttendance = PupilAttendance
            ' If the target is linked to a venue with a different key, this assignment unlinks it
            ' from that venue.
            tblPupilAttendance.DiaryVenueId = DiaryVenueId
            tblPupilAttendance.PupilTuitionDetail = PupilTuitionDetail
            tblPupilAttendance.Duration = Duration
            tblPupilAttendance.Offset = Offset
            tblPupilAttendance.Notes = Notes
            tblPupilAttendance.RegisterKey = RegisterKey
            tblPupilAttendance.OrgOffset = OrgOffset
            tblPupilAttendance.OrgDuration = OrgDuration
        End Sub

    End Class

End Namespace
