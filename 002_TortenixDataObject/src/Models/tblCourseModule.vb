' Implements a self-tracking course module entity that keeps its stored values, its change-tracker
' state and its links to a course, a default activity rate and a set of activity plans consistent
' with each other. Primitive setters pass the old value to the tracker and, through
' OnPropertyChanged, mark the object Modified. Navigation setters and the plan collection's
' CollectionChanged handler run the Fixup methods, which update the other end of each link and
' copy the related key into CourseId or DefaultActivityRate. While deserialization runs, an
' IsDeserializing flag suppresses fixup and navigation clearing; once it ends, change tracking is
' switched on.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <System.Runtime.Serialization.KnownType(GetType(tblActivityPlan))>
    <System.Runtime.Serialization.KnownType(GetType(tblCourse))>
    <System.Runtime.Serialization.KnownType(GetType(tblActivityRate))>
    Public Class tblCourseModule
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' ModuleDsc and ModuleShortDsc move from the field default Nothing to "", which
        ''' Object.Equals treats as different, so those two setters run in full, calling
        ''' RecordOriginalValue and OnPropertyChanged.
        ''' </summary>
        Public Sub New()
            CourseModuleId = Guid.NewGuid()
            ' For a Guid, Nothing is Guid.Empty, the same as the field default, so this setter,
            ' like those for Position and DefaultActivityRate, returns at its equality check.
            CourseId = Nothing
            ModuleDsc = ""
            ModuleShortDsc = ""
            Position = 0
            DefaultActivityRate = Nothing
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _courseModuleId
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Course Module"
        End Function

        ''' <summary>
        ''' Lists only the stored non-key columns; the key CourseModuleId and the navigation
        ''' properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("CourseId")
            properties.Add("ModuleDsc")
            properties.Add("ModuleShortDsc")
            properties.Add("Position")
            properties.Add("DefaultActivityRate")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The match ignores case through ToLower, so "CourseID" also maps to tblCourse. Any
            ' other name, including the key, returns Nothing, and a Nothing argument throws on
            ' ToLower.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "courseid"
                    Return GetType(tblCourse)
                Case "defaultactivityrate"
                    Return GetType(tblActivityRate)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCourseModules"
        End Function

        ''' <summary>
        ''' The type test uses Is on the exact runtime type, so an instance of a class derived from
        ''' tblActivityPlan returns False and is not added. The tblActivityPlans getter creates the
        ''' collection when it is Nothing.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            If entityType Is GetType(tblActivityPlan) Then
                tblActivityPlans.Add(CType(Entity, tblActivityPlan))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True for any tblActivityPlan, even one that was not in the collection, because
        ''' the result of Remove is ignored.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            If entityType Is GetType(tblActivityPlan) Then
                tblActivityPlans.Remove(CType(Entity, tblActivityPlan))
                Return True
            Else
                Return False
            End If
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Copies by a DataContract round trip. Navigation properties and the ChangeTracker are
            ' DataMembers, so related entities and tracker data reachable from this object are
            ' copied too, and IsReference keeps shared references and cycles intact. ReadObject
            ' runs the OnDeserializing and OnDeserialized callbacks, so the copy ends with change
            ' tracking enabled.
            Dim serializer As New DataContractSerializer(GetType(tblCourseModule))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream after writing; without this, ReadObject would start reading
                ' at the end of the stream.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblCourseModule)
            End Using
        End Function

        #Region "Primitive Properties"

        <DataMember()>
        Public Property CourseModuleId() As Guid
            Get
                Return _courseModuleId
            End Get
            Set(value As Guid)
                ' The key is the only primitive that records no original value. It may change only
                ' while tracking is off or the object is in the Added state; otherwise the setter
                ' throws.
                If Not Object.Equals(_courseModuleId, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso
                       ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CourseModuleId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _courseModuleId = value
                    OnPropertyChanged("CourseModuleId")
                End If
            End Set
        End Property
        Private _courseModuleId As Guid

        <DataMember()>
        Public Property CourseId() As Guid
            Get
                Return _courseId
            End Get
            Set(value As Guid)
                If Not Object.Equals(_courseId, value) Then
                    ChangeTracker.RecordOriginalValue("CourseId", _courseId)
                    ' Skipped during deserialization, so that the order in which members are read
                    ' cannot drop a course that was already set.
                    If Not IsDeserializing Then
                        ' Drops a loaded course whose key no longer matches. For example, if
                        ' tblCourse.CourseId is A and CourseId is set to B, tblCourse becomes
                        ' Nothing, and FixuptblCourse removes this module from A's
                        ' tblCourseModules. When FixuptblCourse itself writes CourseId, the keys
                        ' match, so the course is kept.
                        If Me.tblCourse IsNot Nothing AndAlso
                           Not Object.Equals(Me.tblCourse.CourseId, value) Then
                            Me.tblCourse = Nothing
                        End If
                    End If
                    _courseId = value
                    OnPropertyChanged("CourseId")
                End If
            End Set
        End Property
        Private _courseId As Guid

        <DataMember()>
        Public Property ModuleDsc() As String
            Get
                Return _moduleDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_moduleDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ModuleDsc", _moduleDsc)
                    _moduleDsc = value
                    OnPropertyChanged("ModuleDsc")
                End If
            End Set
        End Property
        Private _moduleDsc As String

        <DataMember()>
        Public Property ModuleShortDsc() As String
            Get
                Return _moduleShortDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_moduleShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ModuleShortDsc", _moduleShortDsc)
                    _moduleShortDsc = value
                    OnPropertyChanged("ModuleShortDsc")
                End If
            End Set
        End Property
        Private _moduleShortDsc As String

        ''' <summary>
        ''' A Byte holds 0 to 255; under VB's default overflow checking, assigning a wider value
        ''' outside that range throws OverflowException before the setter runs.
        ''' </summary>
        <DataMember()>
        Public Property Position() As Byte
            Get
                Return _position
            End Get
            Set(value As Byte)
                If Not Object.Equals(_position, value) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As Byte

        <DataMember()>
        Public Property DefaultActivityRate() As Guid
            Get
                Return _defaultActivityRate
            End Get
            Set(value As Guid)
                If Not Object.Equals(_defaultActivityRate, value) Then
                    ChangeTracker.RecordOriginalValue("DefaultActivityRate", _defaultActivityRate)
                    ' Follows the same rule as CourseId, comparing against
                    ' tblActivityRate.ActivityRate and detaching the rate when the keys differ.
                    If Not IsDeserializing Then
                        If Me.tblActivityRate IsNot Nothing AndAlso
                           Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                            Me.tblActivityRate = Nothing
                        End If
                    End If
                    _defaultActivityRate = value
                    OnPropertyChanged("DefaultActivityRate")
                End If
            End Set
        End Property
        Private _defaultActivityRate As Guid

        #End Region


        #Region "Navigation Properties"

        <DataMember()>
        Public Property tblActivityPlans() As TrackableCollection(Of tblActivityPlan)
            Get
                ' Created on first read, with the fixup handler attached once, so callers never
                ' receive Nothing, even after the setter has stored Nothing.
                If _tblActivityPlans Is Nothing Then
                    _tblActivityPlans = New TrackableCollection(Of tblActivityPlan)()
                    AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                Return _tblActivityPlans
            End Get
            Set(value As TrackableCollection(Of tblActivityPlan))
                If Not Object.ReferenceEquals(_tblActivityPlans,
                    value) Then
                    ' Replacing the whole collection is refused while tracking is on. Otherwise
                    ' the fixup handler moves from the old collection to the new one, so that only
                    ' the current collection drives FixuptblActivityPlans.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblActivityPlans IsNot Nothing Then
                        RemoveHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    _tblActivityPlans = value
                    If _tblActivityPlans IsNot Nothing Then
                        AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    OnNavigationPropertyChanged("tblActivityPlans")
                End If
            End Set
        End Property
        Private _tblActivityPlans As TrackableCollection(Of tblActivityPlan)

        <DataMember()>
        Public Property tblCourse() As tblCourse
            Get
                Return _tblCourse
            End Get
            Set(value As tblCourse)
                ' Compares by reference. The old course goes to FixuptblCourse so that it loses
                ' this module before the new course gains it.
                If Not Object.ReferenceEquals(_tblCourse, value) Then
                    Dim previousValue As tblCourse = Me._tblCourse
                    _tblCourse = value
                    FixuptblCourse(previousValue)
                    OnNavigationPropertyChanged("tblCourse")
                End If
            End Set
        End Property
        Private _tblCourse As tblCourse

        <DataMember()>
        Public Property tblActivityRate() As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                ' Mirrors the tblCourse setter: the previous rate is passed to
                ' FixuptblActivityRate, which removes this module from that rate's collection.
                If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                    Dim previousValue As tblActivityRate = Me._tblActivityRate
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property
        Private _tblActivityRate As tblActivityRate

        #End Region


        #Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept as they are, and any other state becomes Modified.
            ' Navigation changes go through OnNavigationPropertyChanged instead and leave the
            ' state alone.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so listeners can subscribe only through an INotifyPropertyChanged
        ''' reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first read, and the getter and setter both keep
                ' HandleObjectStateChanging attached to whichever tracker is current. This matters
                ' because nearly every setter reads ChangeTracker.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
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
        ''' NonSerialized affects only formatters that read fields. DataContractSerializer reads the
        ''' ChangeTracker property through its DataMember, and that setter reattaches the state
        ''' handler.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker moves to Deleted, every link is cut, so the course, the rate and the
        ''' plans stop referring to this module.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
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
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Going through the ChangeTracker getter here creates a tracker if none was read from
            ' the stream.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Clears the plans first and then the two references; each reference assignment goes
            ' through its setter and so runs the matching Fixup method.
            tblActivityPlans.Clear()
            Me.tblCourse = Nothing
            Me.tblActivityRate = Nothing
        End Sub

        #End Region


        #Region "Association Fixup"

        Private Sub FixuptblCourse(previousValue As tblCourse)
            ' During deserialization, both ends of the link come from the stream, so none of the
            ' fixup below runs.
            If IsDeserializing Then
                Return
            End If
            ' Removes this module from the old course's collection, using the Contains check to
            ' avoid a second removal.
            If previousValue IsNot Nothing AndAlso previousValue.tblCourseModules.Contains(Me) Then
                previousValue.tblCourseModules.Remove(Me)
            End If
            If Me.tblCourse IsNot Nothing Then
                ' Adds this module to the new course only when it is absent, which stops repeated
                ' assignment from creating duplicates. It then copies the course key into
                ' CourseId.
                If Not Me.tblCourse.tblCourseModules.Contains(Me) Then
                    Me.tblCourse.tblCourseModules.Add(Me)
                End If
                CourseId = Me.tblCourse.CourseId
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Setting the course back to the value stored as the original undoes the change.
                ' For example, if the stored original is X and the course is set back to X, the
                ' entry is removed instead of being recorded again. Any other value records the
                ' previous course.
                If ChangeTracker.OriginalValues.ContainsKey("tblCourse") AndAlso ChangeTracker.OriginalValues("tblCourse") Is Me.tblCourse Then
                    ChangeTracker.OriginalValues.Remove("tblCourse")
                Else
                    ChangeTracker.RecordOriginalValue("tblCourse", previousValue)
                End If
                ' Tracking spreads to a newly attached course that is not yet tracked.
                If Me.tblCourse IsNot Nothing AndAlso Not Me.tblCourse.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblCourse)
                End If
            End If
        End Sub

        Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
            If IsDeserializing Then
                Return
            End If
            ' Same steps as FixuptblCourse, but for the rate's tblCourseModules and the
            ' DefaultActivityRate key.
            If previousValue IsNot Nothing AndAlso previousValue.tblCourseModules.Contains(Me) Then
                previousValue.tblCourseModules.Remove(Me)
            End If
            If Me.tblActivityRate IsNot Nothing Then
                If Not Me.tblActivityRate.tblCourseModules.Contains(Me) Then
                    Me.tblActivityRate.tblCourseModules.Add(Me)
                End If
                DefaultActivityRate = Me.tblActivityRate.ActivityRate
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Removes the stored original when the rate is set back to it, and otherwise
                ' records the previous rate.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblActivityRate)
                End If
            End If
        End Sub

        Private Sub FixuptblActivityPlans(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If
            ' Each added plan gets this module as its tblCourseModule. When this module is
            ' tracked, the plan is brought under tracking and the addition is recorded under
            ' "tblActivityPlans".
            If e.NewItems IsNot Nothing Then
                For Each item As tblActivityPlan In e.NewItems
                    item.tblCourseModule = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            ObjectWithChangeTrackerExtensions.StartTracking(item)
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
            If e.OldItems IsNot Nothing Then
                For Each item As tblActivityPlan In e.OldItems
                    ' The back-reference is cleared only if it still points here, so a plan that
                    ' has already moved to another module keeps its new owner.
                    If Object.ReferenceEquals(item.tblCourseModule, Me) Then
                        item.tblCourseModule = Nothing
                    End If
                    ' Removals are recorded only while this module is tracked, to match how
                    ' additions are handled.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
        End Sub

        #End Region

    End Class

End Namespace
