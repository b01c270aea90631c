' Represents one teacher contract line detail as a self-tracking entity. It holds scalar columns,
' foreign keys to a schedule, a teacher and an optional pay scale, and child collections of diary
' teacher activities and diary users. Scalar setters give the old value to the ChangeTracker
' before assigning, then mark the entity Modified through OnPropertyChanged. Navigation setters
' and collection-changed handlers run the fixup methods, which keep both ends of each association
' and the matching key in step and record original navigation values. An IsDeserializing flag, set
' around DataContract deserialization, turns fixup off while members are being read back, and
' tracking is switched on once reading ends.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.Serialization


Namespace Models


''' <summary>
''' No Metadata Documentation available.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblDiaryTeacherActivity))> _
<KnownType(GetType(tblDiaryUser))> _
<KnownType(GetType(tblSchedule))> _
<KnownType(GetType(tblTeacher))> _
<KnownType(GetType(tblPayScale))> _
Public Class tblTeacherContractLineDetail
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Members"

    ''' <summary>
    ''' Every assignment goes through its property setter, so only values that differ from the field
    ''' defaults do any work. The new Guid key and "C" differ; the zero shorts, 0.0F, 0D and Nothing
    ''' for the Guid and nullable keys equal their defaults, so Object.Equals makes those setters
    ''' no-ops.
    ''' </summary>
    Public Sub New()
        TeacherContractLineDetail = System.Guid.NewGuid()
        Schedule = Nothing
        TeacherId = Nothing
        TeacherDuration = 0
        Offset = 0
        BreakTime = 0
        TravelTime = 0
        TravelMileage = 0.0F
        TeacherPaymentType = "C"
        PayScalePoint = 0
        AdhocPayment = 0D
        PayScale = Nothing
    End Sub

    ''' <summary>
    ''' Reads the backing field directly and gives the same value as the TeacherContractLineDetail
    ''' getter.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _teacherContractLineDetail
    End Function

    ''' <summary>
    ''' A fixed label for this kind of record, the same for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Teacher Contract Line Detail"
    End Function

    ''' <summary>
    ''' A new list is built on each call, so a caller may change it freely. The key and the
    ''' navigation properties are left out; the order follows the declarations.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("Schedule")
        properties.Add("TeacherId")
        properties.Add("TeacherDuration")
        properties.Add("Offset")
        properties.Add("BreakTime")
        properties.Add("TravelTime")
        properties.Add("TravelMileage")
        properties.Add("TeacherPaymentType")
        properties.Add("PayScalePoint")
        properties.Add("AdhocPayment")
        properties.Add("PayScale")
        Return properties
    End Function

    ''' <summary>
    ''' The lookup ignores case, so "TeacherID" lowers to "teacherid" and returns tblTeacher. Any
    ''' other name, including the key, returns Nothing, and a Nothing argument throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "schedule"
                Return GetType(tblSchedule)
            Case "teacherid"
                Return GetType(tblTeacher)
            Case "payscale"
                Return GetType(tblPayScale)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblTeacherContractLineDetails"
    End Function

    ''' <summary>
    ''' The test is for the exact runtime type, so a subclass of either child type returns False.
    ''' Adding through the collection getter raises CollectionChanged, and
    ''' FixuptblDiaryTeacherActivities or FixuptblDiaryUsers then sets the item's back-reference.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As System.Type = Entity.GetType()
        If entityType Is GetType(tblDiaryTeacherActivity) Then
            tblDiaryTeacherActivities.Add(CType(Entity, tblDiaryTeacherActivity))
            Return True
        ElseIf entityType Is GetType(tblDiaryUser) Then
            tblDiaryUsers.Add(CType(Entity, tblDiaryUser))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for a matching type even when the item was not in the collection, because the
    ''' result of Remove is ignored.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As System.Type = Entity.GetType()
        If entityType Is GetType(tblDiaryTeacherActivity) Then
            tblDiaryTeacherActivities.Remove(CType(Entity, tblDiaryTeacherActivity))
            Return True
        ElseIf entityType Is GetType(tblDiaryUser) Then
            tblDiaryUsers.Remove(CType(Entity, tblDiaryUser))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this entity to memory and reading it back. With IsReference on
    ''' the contract, shared references and cycles among the navigation properties survive. The
    ''' copy's OnDeserializedMethod switches its tracking on, whatever state the source was in.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblTeacherContractLineDetail))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound, or ReadObject would start at the end of the written
            ' data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblTeacherContractLineDetail)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherContractLineDetail() As System.Guid
        Get
            Return _teacherContractLineDetail
        End Get
        Set
            If Not Object.Equals(_teacherContractLineDetail, value) Then
                ' The key may change only while tracking is off or the entity is still Added; in
                ' any other tracked state the change throws.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TeacherContractLineDetail' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _teacherContractLineDetail = value
                OnPropertyChanged("TeacherContractLineDetail")
            End If
        End Set
    End Property
    Private _teacherContractLineDetail As System.Guid

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property Schedule() As System.Guid
        Get
            Return _schedule
        End Get
        Set
            If Not Object.Equals(_schedule, value) Then
                ' The old value is handed over before the field is overwritten, so the tracker
                ' keeps the value from before this change.
                ChangeTracker.RecordOriginalValue("Schedule", _schedule)
                ' Skipped while deserializing, so the order in which members are read back cannot
                ' detach a navigation that arrives before its key.
                If Not IsDeserializing Then
                    ' A loaded schedule whose key no longer matches is detached. Setting
                    ' tblSchedule to Nothing runs FixuptblSchedule, which takes this entity out of
                    ' the old schedule's collection and leaves Schedule alone, because the
                    ' navigation is now Nothing.
                    If Me.tblSchedule IsNot Nothing AndAlso Not Object.Equals(Me.tblSchedule.Schedule, value) Then
                        Me.tblSchedule = Nothing
                    End If
                End If
                _schedule = value
                OnPropertyChanged("Schedule")
            End If
        End Set
    End Property
    Private _schedule As System.Guid

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherId() As System.Guid
        Get
            Return _teacherId
        End Get
        Set
            If Not Object.Equals(_teacherId, value) Then
                ChangeTracker.RecordOriginalValue("TeacherId", _teacherId)
                If Not IsDeserializing Then
                    ' The same detach rule as for Schedule, comparing against the loaded teacher's
                    ' TeacherID.
                    If Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value) Then
                        Me.tblTeacher = Nothing
                    End If
                End If
                _teacherId = value
                OnPropertyChanged("TeacherId")
            End If
        End Set
    End Property
    Private _teacherId As System.Guid

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherDuration() As Short
        Get
            Return _teacherDuration
        End Get
        Set
            ' Object.Equals boxes both Shorts and compares their values, so assigning the current
            ' value records nothing and leaves the state alone.
            If Not Object.Equals(_teacherDuration, value) Then
                ChangeTracker.RecordOriginalValue("TeacherDuration", _teacherDuration)
                _teacherDuration = value
                OnPropertyChanged("TeacherDuration")
            End If
        End Set
    End Property
    Private _teacherDuration As Short

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property Offset() As Short
        Get
            Return _offset
        End Get
        Set
            If Not Object.Equals(_offset, value) Then
                ChangeTracker.RecordOriginalValue("Offset", _offset)
                _offset = value
                OnPropertyChanged("Offset")
            End If
        End Set
    End Property
    Private _offset As Short

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property BreakTime() As Short
        Get
            Return _breakTime
        End Get
        Set
            If Not Object.Equals(_breakTime, value) Then
                ChangeTracker.RecordOriginalValue("BreakTime", _breakTime)
                _breakTime = value
                OnPropertyChanged("BreakTime")
            End If
        End Set
    End Property
    Private _breakTime As Short

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TravelTime() As Short
        Get
            Return _travelTime
        End Get
        Set
            If Not Object.Equals(_travelTime, value) Then
                ChangeTracker.RecordOriginalValue("TravelTime", _travelTime)
                _travelTime = value
                OnPropertyChanged("TravelTime")
            End If
        End Set
    End Property
    Private _travelTime As Short

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TravelMileage() As Single
        Get
            Return _travelMileage
        End Get
        Set
            If Not Object.Equals(_travelMileage, value) Then
                ChangeTracker.RecordOriginalValue("TravelMileage", _travelMileage)
                _travelMileage = value
                OnPropertyChanged("TravelMileage")
            End If
        End Set
    End Property
    Private _travelMileage As Single

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property TeacherPaymentType() As String
        Get
            Return _teacherPaymentType
        End Get
        Set
            ' The string comparison is ordinal and case-sensitive, so changing "C" to "c" counts
            ' as a change and marks the entity Modified.
            If Not Object.Equals(_teacherPaymentType, value) Then
                ChangeTracker.RecordOriginalValue("TeacherPaymentType", _teacherPaymentType)
                _teacherPaymentType = value
                OnPropertyChanged("TeacherPaymentType")
            End If
        End Set
    End Property
    Private _teacherPaymentType As String

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property PayScalePoint() As Byte
        Get
            Return _payScalePoint
        End Get
        Set
            ' A Byte, so only values from 0 to 255 fit.
            If Not Object.Equals(_payScalePoint, value) Then
                ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
                _payScalePoint = value
                OnPropertyChanged("PayScalePoint")
            End If
        End Set
    End Property
    Private _payScalePoint As Byte

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property AdhocPayment() As Decimal
        Get
            Return _adhocPayment
        End Get
        Set
            If Not Object.Equals(_adhocPayment, value) Then
                ChangeTracker.RecordOriginalValue("AdhocPayment", _adhocPayment)
                _adhocPayment = value
                OnPropertyChanged("AdhocPayment")
            End If
        End Set
    End Property
    Private _adhocPayment As Decimal

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property PayScale() As System.Nullable(Of System.Guid)
        Get
            Return _payScale
        End Get
        Set
            If Not Object.Equals(_payScale, value) Then
                ChangeTracker.RecordOriginalValue("PayScale", _payScale)
                If Not IsDeserializing Then
                    ' Because the key is nullable, setting it to Nothing while a pay scale is
                    ' loaded fails the Object.Equals test against that pay scale's key, so the pay
                    ' scale is detached.
                    If Me.tblPayScale IsNot Nothing AndAlso Not Object.Equals(Me.tblPayScale.PayScale, value) Then
                        Me.tblPayScale = Nothing
                    End If
                End If
                _payScale = value
                OnPropertyChanged("PayScale")
            End If
        End Set
    End Property
    Private _payScale As System.Nullable(Of System.Guid)

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property tblDiaryTeacherActivities() As TrackableCollection(Of tblDiaryTeacherActivity)
        Get
            ' Created lazily with the fixup handler attached, so even the first Add through this
            ' getter sets back-references.
            If _tblDiaryTeacherActivities Is Nothing Then
                _tblDiaryTeacherActivities = New TrackableCollection(Of tblDiaryTeacherActivity)
                AddHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
            End If
            Return _tblDiaryTeacherActivities
        End Get
        Set
            ' Swapping the whole collection is allowed only while tracking is off. The handler
            ' moves from the old collection to the new one, so later changes to the old one no
            ' longer reach this entity. Items already inside the assigned collection do not get
            ' fixed up, because fixup runs only on later CollectionChanged events.
            If Not ReferenceEquals(_tblDiaryTeacherActivities, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDiaryTeacherActivities IsNot Nothing Then
                    RemoveHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                End If
                _tblDiaryTeacherActivities = value
                If _tblDiaryTeacherActivities IsNot Nothing Then
                    AddHandler _tblDiaryTeacherActivities.CollectionChanged, AddressOf FixuptblDiaryTeacherActivities
                End If
                ' Navigation changes raise the notification without touching the object state.
                OnNavigationPropertyChanged("tblDiaryTeacherActivities")
            End If
        End Set
    End Property
    Private _tblDiaryTeacherActivities As TrackableCollection(Of tblDiaryTeacherActivity)

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property tblDiaryUsers() As TrackableCollection(Of tblDiaryUser)
        Get
            ' Lazy creation with the handler wired, as for tblDiaryTeacherActivities.
            If _tblDiaryUsers Is Nothing Then
                _tblDiaryUsers = New TrackableCollection(Of tblDiaryUser)
                AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
            End If
            Return _tblDiaryUsers
        End Get
        Set
            ' Same swap rule: it throws while tracking is on, and the handler follows the new
            ' collection.
            If Not ReferenceEquals(_tblDiaryUsers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDiaryUsers IsNot Nothing Then
                    RemoveHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                End If
                _tblDiaryUsers = value
                If _tblDiaryUsers IsNot Nothing Then
                    AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                End If
                OnNavigationPropertyChanged("tblDiaryUsers")
            End If
        End Set
    End Property
    Private _tblDiaryUsers As TrackableCollection(Of tblDiaryUser)

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property tblSchedule() As tblSchedule
        Get
            Return _tblSchedule
        End Get
        Set
            ' Comparing by reference means assigning the same instance again does not re-run fixup
            ' or raise a notification.
            If Not ReferenceEquals(_tblSchedule, value) Then
                ' The previous parent is captured before the field changes, so the fixup can take
                ' this entity out of that parent's collection.
                Dim previousValue As tblSchedule = _tblSchedule
                _tblSchedule = value
                FixuptblSchedule(previousValue)
                OnNavigationPropertyChanged("tblSchedule")
            End If
        End Set
    End Property
    Private _tblSchedule As tblSchedule

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property tblTeacher() As tblTeacher
        Get
            Return _tblTeacher
        End Get
        Set
            ' Same pattern as tblSchedule: keep the previous teacher, assign, then fix up both
            ' sides.
            If Not ReferenceEquals(_tblTeacher, value) Then
                Dim previousValue As tblTeacher = _tblTeacher
                _tblTeacher = value
                FixuptblTeacher(previousValue)
                OnNavigationPropertyChanged("tblTeacher")
            End If
        End Set
    End Property
    Private _tblTeacher As tblTeacher

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <DataMember()> _
    Public Property tblPayScale() As tblPayScale
        Get
            Return _tblPayScale
        End Get
        Set
            ' Same pattern for the optional pay scale.
            If Not ReferenceEquals(_tblPayScale, value) Then
                Dim previousValue As tblPayScale = _tblPayScale
                _tblPayScale = value
                FixuptblPayScale(previousValue)
                OnNavigationPropertyChanged("tblPayScale")
            End If
        End Set
    End Property
    Private _tblPayScale As tblPayScale

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' An Added entity stays Added and a Deleted one stays Deleted; any other state becomes
    ''' Modified before listeners are told.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Unlike OnPropertyChanged, this leaves the state as it is. Navigation changes are recorded by
    ''' the fixup methods through RecordOriginalValue.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' This attribute only affects formatter serialization; the DataMember on the ChangeTracker
    ''' property below still carries the tracker through DataContract serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access, with the state-changing handler attached, so no caller ever
            ' receives Nothing from this getter.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
            ' The handler moves with the tracker, so a tracker assigned during deserialization is
            ' wired too. Setting Nothing leaves none until the next get creates a fresh one.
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
    ''' When the entity is about to become Deleted, every association is cleared, which through the
    ''' fixups also removes it from its parents' collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Read by the key setters and every fixup method to skip association work while members are
    ''' being restored.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Called before any member is read back, so the setters and fixups do not react to partly
    ''' restored data.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is enabled on every deserialized instance, Clone results included.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clearing tblPayScale also sets PayScale to Nothing through FixuptblPayScale. Clearing
    ''' tblSchedule and tblTeacher leaves Schedule and TeacherId as they were.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDiaryTeacherActivities.Clear()
        Me.tblDiaryUsers.Clear()
        Me.tblSchedule = Nothing
        Me.tblTeacher = Nothing
        Me.tblPayScale = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Steps run in order: leave the old schedule's collection, join the new one if not already in
    ''' it, copy the key, then record the navigation change.
    ''' </summary>
    Private Sub FixuptblSchedule(ByVal previousValue As tblSchedule)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractLineDetails.Contains(Me) Then
            previousValue.tblTeacherContractLineDetails.Remove(Me)
        End If

        ' When the new schedule is Nothing, the Schedule key keeps its last value.
        If Me.tblSchedule IsNot Nothing Then
            If Not Me.tblSchedule.tblTeacherContractLineDetails.Contains(Me) Then
                Me.tblSchedule.tblTeacherContractLineDetails.Add(Me)
            End If

            ' This goes through the Schedule setter; the key now matches tblSchedule, so the
            ' setter does not detach it again.
            Me.Schedule = Me.tblSchedule.Schedule
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Going back to the recorded original drops the record. For example, A to B records A;
            ' then B to A finds A Is the current value and removes the entry, so nothing is left
            ' pending.
            If ChangeTracker.OriginalValues.ContainsKey("tblSchedule") AndAlso ChangeTracker.OriginalValues("tblSchedule") Is Me.tblSchedule Then
                ChangeTracker.OriginalValues.Remove("tblSchedule")
            Else
                ChangeTracker.RecordOriginalValue("tblSchedule", previousValue)
            End If
            ' A newly attached schedule that is not yet tracked has StartTracking called on it.
            If Me.tblSchedule IsNot Nothing AndAlso Not Me.tblSchedule.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSchedule.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblSchedule, keeping TeacherId in step with the teacher's TeacherID.
    ''' </summary>
    Private Sub FixuptblTeacher(ByVal previousValue As tblTeacher)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractLineDetails.Contains(Me) Then
            previousValue.tblTeacherContractLineDetails.Remove(Me)
        End If

        If Me.tblTeacher IsNot Nothing Then
            If Not Me.tblTeacher.tblTeacherContractLineDetails.Contains(Me) Then
                Me.tblTeacher.tblTeacherContractLineDetails.Add(Me)
            End If

            Me.TeacherId = Me.tblTeacher.TeacherID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' The same revert test: the record goes when the teacher returns to its recorded
            ' original.
            If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher Then
                ChangeTracker.OriginalValues.Remove("tblTeacher")
            Else
                ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
            End If
            If Me.tblTeacher IsNot Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblTeacher.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' skipKeys only stops the key from being cleared when the pay scale becomes Nothing. The only
    ''' caller here passes no second argument, so it is False.
    ''' </summary>
    Private Sub FixuptblPayScale(ByVal previousValue As tblPayScale, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblTeacherContractLineDetails.Contains(Me) Then
            previousValue.tblTeacherContractLineDetails.Remove(Me)
        End If

        If Me.tblPayScale IsNot Nothing Then
            If Not Me.tblPayScale.tblTeacherContractLineDetails.Contains(Me) Then
                Me.tblPayScale.tblTeacherContractLineDetails.Add(Me)
            End If

            ' Goes through the PayScale setter, which now matches the attached pay scale and so
            ' keeps it.
            Me.PayScale = Me.tblPayScale.PayScale
        ElseIf Not skipKeys Then
            ' Unlike Schedule and TeacherId, the nullable key is cleared when its navigation goes
            ' away.
            Me.PayScale = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' The same revert-or-record rule as the other fixups, keyed by "tblPayScale".
            If ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso ChangeTracker.OriginalValues("tblPayScale") Is Me.tblPayScale Then
                ChangeTracker.OriginalValues.Remove("tblPayScale")
            Else
                ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)
            End If
            If Me.tblPayScale IsNot Nothing AndAlso Not Me.tblPayScale.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPayScale.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change to tblDiaryTeacherActivities, whether through Add, Remove or
    ''' AddEntityToCollection.
    ''' </summary>
    Private Sub FixuptblDiaryTeacherActivities(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryTeacherActivity In e.NewItems
                ' Each added item points back here. With tracking on, the item is started if
                ' needed and the addition is recorded.
                item.tblTeacherContractLineDetail = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryTeacherActivities", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryTeacherActivity In e.OldItems
                ' The back-reference is cleared only if it still points here, so an item already
                ' moved to another line detail keeps its new parent.
                If ReferenceEquals(item.tblTeacherContractLineDetail, Me) Then
                    item.tblTeacherContractLineDetail = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryTeacherActivities", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors FixuptblDiaryTeacherActivities for tblDiaryUsers, with the same back-reference,
    ''' start-tracking and recording rules.
    ''' </summary>
    Private Sub FixuptblDiaryUsers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryUser In e.NewItems
                item.tblTeacherContractLineDetail = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryUsers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryUser In e.OldItems
                ' Only a back-reference that still names this entity is cleared; the removal is
                ' recorded whenever tracking is on.
                If ReferenceEquals(item.tblTeacherContractLineDetail, Me) Then
                    item.tblTeacherContractLineDetail = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryUsers", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class

End Namespace
