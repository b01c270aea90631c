' Models one provision type record as a serializable, change-tracked entity: a Guid key, seven
' other scalar fields with defaults, and seven child collections whose items point back to it
' through their tblProvisionType property. Each non-key scalar setter skips unchanged values,
' hands the old value to the ChangeTracker, stores the new one and calls OnPropertyChanged, which
' marks the object Modified unless it is Added or Deleted. Collection changes flow through the
' matching Fixup handler, which keeps each child's back-reference in step and, while tracking is
' on, starts tracking the child and records the addition or removal. Deserialization suppresses
' those handlers and ends by enabling change tracking, which Clone relies on to return a tracked
' deep copy.
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
    
    ''' <summary>
    ''' IsReference:=True makes the DataContractSerializer write each object once and refer back to
    ''' it afterwards, which the two-way links between this object and its children need; without it
    ''' the child-to-parent reference would form a cycle the serializer cannot write. The KnownType
    ''' entries name the seven child entity types held in the collections.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(Tortenix.DataObject.Models.tblActivityPlan))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblBillingType))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblCalendarExcludeDate))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblProspectu))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblProvisionPeriod))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblSchool))>
    <KnownType(GetType(Tortenix.DataObject.Models.tblParameterPortal))>
    Public Class tblProvisionType
        Implements IRecordCard
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged
    
        ''' <summary>
        ''' Gives a new record its own fresh Guid key and the defaults PeriodType "T",
        ''' DefaultFrequency "D", one session and a duration of 30, with an empty, non-Nothing
        ''' description. Each value is assigned through its property, so the setters run, touching
        ''' the lazily created ChangeTracker and raising PropertyChanged.
        ''' </summary>
        Public Sub New()
            Me.ProvisionType = Guid.NewGuid()
            Me.ProvisionTypeDsc = ""
            Me.PeriodType = "T"
            Me.DefineProvisionBreaks = True
            Me.DefaultFrequency = "D"
            Me.DefaultSessions = 1
            Me.DefaultDuration = 30
        End Sub
    
        ''' <summary>
        ''' RecordCardDsc and RecordCardID expose the description and key through IRecordCard, so
        ''' record-card code reads exactly the values of ProvisionTypeDsc and ProvisionType.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return ProvisionTypeDsc
            End Get
        End Property
    
        Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return ProvisionType
            End Get
        End Property
    
        ''' <summary>
        ''' Returns the key property's name as a literal, so it has to be kept equal to the
        ''' ProvisionType property name by hand if that property is renamed.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "ProvisionType"
            End Get
        End Property
    
        ''' <summary>
        ''' Goes through the Archive property rather than the field, so an archive change is
        ''' recorded and marks the object Modified like any other edit; setting the value it already
        ''' has does nothing.
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
    
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function
    
        ''' <summary>
        ''' Deletion is handed to the MarkAllAsDeleted extension with this object; if that moves the
        ''' tracker to the Deleted state, HandleObjectStateChanging below empties the child
        ''' collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            ObjectWithChangeTrackerExtensions.MarkAllAsDeleted(Me)
        End Sub
    
        ''' <summary>
        ''' Reads the backing field directly, giving the same Guid as ProvisionType without going
        ''' through the property.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _provisionType
        End Function
    
        ''' <summary>
        ''' A fixed display label for this entity type, the same for every record.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Provision Type"
        End Function
    
        ''' <summary>
        ''' Builds a new list on each call naming the seven editable scalar properties; the key
        ''' ProvisionType and the seven collections are left out. The names are plain strings, so
        ''' renaming a property without updating this list leaves an entry for a name that no longer
        ''' exists.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim l As New List(Of String)
            l.Add("ProvisionTypeDsc")
            l.Add("PeriodType")
            l.Add("DefineProvisionBreaks")
            l.Add("DefaultFrequency")
            l.Add("DefaultSessions")
            l.Add("DefaultDuration")
            l.Add("Archive")
            Return l
        End Function
    
        ''' <summary>
        ''' Returns Nothing for every property name passed in, so callers get no parent type from
        ''' this entity.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim FkPropName As String = ForeignKeyPropertyName.ToLower
        'NO FKs in project.
            Return Nothing
        End Function
    
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function
    
        ''' <summary>
        ''' Chooses the target collection by the entity's exact runtime type, so a subclass of one
        ''' of the seven child types matches none of them and the method returns False without
        ''' adding; a Nothing entity fails at GetType. Adding goes through the collection property,
        ''' so the getter creates the collection if needed and the Fixup handler sets the
        ''' back-reference. Example: a tblSchool goes into tblSchools and returns True; any other
        ''' tracked type returns False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim TypeOfEntity As Type = Entity.GetType()
            If TypeOfEntity = GetType(Tortenix.DataObject.Models.tblActivityPlan) Then
                Me.tblActivityPlans.Add(CType(Entity, Tortenix.DataObject.Models.tblActivityPlan))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblBillingType) Then
                Me.tblBillingTypes.Add(CType(Entity, Tortenix.DataObject.Models.tblBillingType))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblCalendarExcludeDate) Then
                Me.tblCalendarExcludeDates.Add(CType(Entity, Tortenix.DataObject.Models.tblCalendarExcludeDate))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblProspectu) Then
                Me.tblProspectus.Add(CType(Entity, Tortenix.DataObject.Models.tblProspectu))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblProvisionPeriod) Then
                Me.tblProvisionPeriods.Add(CType(Entity, Tortenix.DataObject.Models.tblProvisionPeriod))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblSchool) Then
                Me.tblSchools.Add(CType(Entity, Tortenix.DataObject.Models.tblSchool))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblParameterPortal) Then
                Me.tblParameterPortals.Add(CType(Entity, Tortenix.DataObject.Models.tblParameterPortal))
                Return True
            Else
                Return False
            End If
        End Function
    
        ''' <summary>
        ''' Uses the same exact-type dispatch as AddEntityToCollection. The result of the
        ''' collection's Remove is not consulted, so True means only that the type matched, even if
        ''' the entity was not in the collection; an actual removal raises CollectionChanged and the
        ''' Fixup handler clears the back-reference.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim TypeOfEntity As Type = Entity.GetType()
            If TypeOfEntity = GetType(Tortenix.DataObject.Models.tblActivityPlan) Then
                Me.tblActivityPlans.Remove(CType(Entity, Tortenix.DataObject.Models.tblActivityPlan))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblBillingType) Then
                Me.tblBillingTypes.Remove(CType(Entity, Tortenix.DataObject.Models.tblBillingType))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblCalendarExcludeDate) Then
                Me.tblCalendarExcludeDates.Remove(CType(Entity, Tortenix.DataObject.Models.tblCalendarExcludeDate))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblProspectu) Then
                Me.tblProspectus.Remove(CType(Entity, Tortenix.DataObject.Models.tblProspectu))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblProvisionPeriod) Then
                Me.tblProvisionPeriods.Remove(CType(Entity, Tortenix.DataObject.Models.tblProvisionPeriod))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblSchool) Then
                Me.tblSchools.Remove(CType(Entity, Tortenix.DataObject.Models.tblSchool))
                Return True
            ElseIf TypeOfEntity = GetType(Tortenix.DataObject.Models.tblParameterPortal) Then
                Me.tblParameterPortals.Remove(CType(Entity, Tortenix.DataObject.Models.tblParameterPortal))
                Return True
            Else
                Return False
            End If
        End Function
    
        ''' <summary>
        ''' Makes a deep copy by writing this object with a DataContractSerializer into memory and
        ''' reading it back. Only DataMember properties travel, which include the seven collections
        ''' and the ChangeTracker, so the copy carries its child graph, and IsReference keeps shared
        ''' and circular references as single objects in it. Reading back runs OnDeserializedMethod,
        ''' so the copy ends with change tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(Tortenix.DataObject.Models.tblProvisionType))
            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the data WriteObject just wrote; left
                ' at the end, the read would find nothing.
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), Tortenix.DataObject.Models.tblProvisionType)
            End Using
        End Function
    
        ''' <summary>
        ''' Backing field for the key; the constructor fills it with a new Guid, and EntityKey reads
        ''' it directly.
        ''' </summary>
        Private _provisionType As System.Guid
        <DataMember()>
        Public Property ProvisionType As System.Guid
    
            Get
                Return _provisionType
            End Get
            Set(value As System.Guid)
                ' Object.Equals compares the boxed Guids by value, so reassigning the same key is
                ' a no-op and never reaches the key check below.
                If Object.Equals(Me._provisionType, value) = False Then
                    ' The key may change only while tracking is off or the object is in the Added
                    ' state. Example: a tracked record in the Modified state throws here, while an
                    ' Added one can take a new Guid. Unlike the other setters, no original value
                    ' is recorded for the key.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ProvisionType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                
                    End If
                    Me._provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property
    
        Private _provisionTypeDsc As String
        <DataMember()>
        Public Property ProvisionTypeDsc As String
    
            Get
                Return _provisionTypeDsc
            End Get
            Set(value As String)
                ' Object.Equals treats Nothing and an empty string as different, so setting ""
                ' over Nothing counts as a change and is recorded.
                If Object.Equals(Me._provisionTypeDsc, value) = False Then
                    ' The old value is handed to the tracker before the field is overwritten;
                    ' swapping these two lines would record the new value as the original.
                    Me.ChangeTracker.RecordOriginalValue("ProvisionTypeDsc", Me._provisionTypeDsc)
                    Me._provisionTypeDsc = value
                    OnPropertyChanged("ProvisionTypeDsc")
                End If
            End Set
        End Property
    
        Private _periodType As String
        <DataMember()>
        Public Property PeriodType As String
    
            Get
                Return _periodType
            End Get
            Set(value As String)
                If Object.Equals(Me._periodType, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("PeriodType", Me._periodType)
                    Me._periodType = value
                    OnPropertyChanged("PeriodType")
                End If
            End Set
        End Property
    
        Private _defineProvisionBreaks As Boolean
        <DataMember()>
        Public Property DefineProvisionBreaks As Boolean
    
            Get
                Return _defineProvisionBreaks
            End Get
            Set(value As Boolean)
                ' The Boolean is boxed for Object.Equals, which still compares by value, so
                ' reassigning True over True does nothing.
                If Object.Equals(Me._defineProvisionBreaks, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("DefineProvisionBreaks", Me._defineProvisionBreaks)
                    Me._defineProvisionBreaks = value
                    OnPropertyChanged("DefineProvisionBreaks")
                End If
            End Set
        End Property
    
        Private _defaultFrequency As String
        <DataMember()>
        Public Property DefaultFrequency As String
    
            Get
                Return _defaultFrequency
            End Get
            Set(value As String)
                If Object.Equals(Me._defaultFrequency, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultFrequency", Me._defaultFrequency)
                    Me._defaultFrequency = value
                    OnPropertyChanged("DefaultFrequency")
                End If
            End Set
        End Property
    
        Private _defaultSessions As Integer
        <DataMember()>
        Public Property DefaultSessions As Integer
    
            Get
                Return _defaultSessions
            End Get
            Set(value As Integer)
                ' Example: with DefaultSessions at 1, setting 1 again skips the whole block;
                ' setting 2 records 1 as the original, stores 2 and raises PropertyChanged for
                ' "DefaultSessions".
                If Object.Equals(Me._defaultSessions, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultSessions", Me._defaultSessions)
                    Me._defaultSessions = value
                    OnPropertyChanged("DefaultSessions")
                End If
            End Set
        End Property
    
        Private _defaultDuration As Integer
        <DataMember()>
        Public Property DefaultDuration As Integer
    
            Get
                Return _defaultDuration
            End Get
            Set(value As Integer)
                If Object.Equals(Me._defaultDuration, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultDuration", Me._defaultDuration)
                    Me._defaultDuration = value
                    OnPropertyChanged("DefaultDuration")
                End If
            End Set
        End Property
    
        Private _archive As Boolean
        <DataMember()>
        Public Property Archive As Boolean
    
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Object.Equals(Me._archive, value) = False Then
                    Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                    Me._archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Each of the seven collection properties follows this pattern: lazy creation in the
        ''' getter with its Fixup handler attached, and a setter that refuses replacement while
        ''' tracking is on.
        ''' </summary>
        Private _tblActivityPlans As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityPlan)
        <DataMember()>
        Public Property tblActivityPlans As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityPlan)
            Get
                ' Created on first read so callers never get Nothing; the handler is attached at
                ' the same moment so no change to the new collection bypasses the fixup.
                If _tblActivityPlans Is Nothing Then
                    _tblActivityPlans = New TrackableCollection(Of Tortenix.DataObject.Models.tblActivityPlan)()
                    AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                End If
                Return _tblActivityPlans
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityPlan))
                ' Assigning the instance already held does nothing, so the handler is not detached
                ' and reattached.
                If Not Object.ReferenceEquals(_tblActivityPlans, value) Then
                    ' Swapping the whole collection is allowed only while tracking is off; once
                    ' tracking is on, membership changes have to go through Add and Remove so the
                    ' Fixup handler records them.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer reach this object. Assigning Nothing is
                    ' allowed; the next read of the getter then creates a fresh empty collection.
                    If Not (_tblActivityPlans Is Nothing) Then
                        RemoveHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    _tblActivityPlans = value
                    If _tblActivityPlans IsNot Nothing Then
                        AddHandler _tblActivityPlans.CollectionChanged, AddressOf FixuptblActivityPlans
                    End If
                    ' Uses OnNavigationPropertyChanged, which only raises PropertyChanged, so
                    ' replacing a collection does not mark this object Modified.
                    OnNavigationPropertyChanged("tblActivityPlans")
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Same pattern wired to FixuptblBillingTypes; the handler named in the getter and in both
        ''' setter branches has to be the same one, or edits would be fixed up twice or not at all.
        ''' </summary>
        Private _tblBillingTypes As TrackableCollection(Of Tortenix.DataObject.Models.tblBillingType)
        <DataMember()>
        Public Property tblBillingTypes As TrackableCollection(Of Tortenix.DataObject.Models.tblBillingType)
            Get
                If _tblBillingTypes Is Nothing Then
                    _tblBillingTypes = New TrackableCollection(Of Tortenix.DataObject.Models.tblBillingType)()
                    AddHandler _tblBillingTypes.CollectionChanged, AddressOf FixuptblBillingTypes
                End If
                Return _tblBillingTypes
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblBillingType))
                If Not Object.ReferenceEquals(_tblBillingTypes, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblBillingTypes Is Nothing) Then
                        RemoveHandler _tblBillingTypes.CollectionChanged, AddressOf FixuptblBillingTypes
                    End If
                    _tblBillingTypes = value
                    If _tblBillingTypes IsNot Nothing Then
                        AddHandler _tblBillingTypes.CollectionChanged, AddressOf FixuptblBillingTypes
                    End If
                    OnNavigationPropertyChanged("tblBillingTypes")
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Same pattern for the calendar exclude dates, with FixuptblCalendarExcludeDates as the
        ''' handler.
        ''' </summary>
        Private _tblCalendarExcludeDates As TrackableCollection(Of Tortenix.DataObject.Models.tblCalendarExcludeDate)
        <DataMember()>
        Public Property tblCalendarExcludeDates As TrackableCollection(Of Tortenix.DataObject.Models.tblCalendarExcludeDate)
            Get
                If _tblCalendarExcludeDates Is Nothing Then
                    _tblCalendarExcludeDates = New TrackableCollection(Of Tortenix.DataObject.Models.tblCalendarExcludeDate)()
                    AddHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                End If
                Return _tblCalendarExcludeDates
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblCalendarExcludeDate))
                If Not Object.ReferenceEquals(_tblCalendarExcludeDates, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblCalendarExcludeDates Is Nothing) Then
                        RemoveHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                    End If
                    _tblCalendarExcludeDates = value
                    If _tblCalendarExcludeDates IsNot Nothing Then
                        AddHandler _tblCalendarExcludeDates.CollectionChanged, AddressOf FixuptblCalendarExcludeDates
                    End If
                    OnNavigationPropertyChanged("tblCalendarExcludeDates")
                End If
            End Set
        End Property
    
        Private _tblProspectus As TrackableCollection(Of Tortenix.DataObject.Models.tblProspectu)
        <DataMember()>
        Public Property tblProspectus As TrackableCollection(Of Tortenix.DataObject.Models.tblProspectu)
            Get
                If _tblProspectus Is Nothing Then
                    _tblProspectus = New TrackableCollection(Of Tortenix.DataObject.Models.tblProspectu)()
                    AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                Return _tblProspectus
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblProspectu))
                If Not Object.ReferenceEquals(_tblProspectus, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblProspectus Is Nothing) Then
                        RemoveHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    _tblProspectus = value
                    If _tblProspectus IsNot Nothing Then
                        AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    OnNavigationPropertyChanged("tblProspectus")
                End If
            End Set
        End Property
    
        Private _tblProvisionPeriods As TrackableCollection(Of Tortenix.DataObject.Models.tblProvisionPeriod)
        <DataMember()>
        Public Property tblProvisionPeriods As TrackableCollection(Of Tortenix.DataObject.Models.tblProvisionPeriod)
            Get
                If _tblProvisionPeriods Is Nothing Then
                    _tblProvisionPeriods = New TrackableCollection(Of Tortenix.DataObject.Models.tblProvisionPeriod)()
                    AddHandler _tblProvisionPeriods.CollectionChanged, AddressOf FixuptblProvisionPeriods
                End If
                Return _tblProvisionPeriods
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblProvisionPeriod))
                If Not Object.ReferenceEquals(_tblProvisionPeriods, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblProvisionPeriods Is Nothing) Then
                        RemoveHandler _tblProvisionPeriods.CollectionChanged, AddressOf FixuptblProvisionPeriods
                    End If
                    _tblProvisionPeriods = value
                    If _tblProvisionPeriods IsNot Nothing Then
                        AddHandler _tblProvisionPeriods.CollectionChanged, AddressOf FixuptblProvisionPeriods
                    End If
                    OnNavigationPropertyChanged("tblProvisionPeriods")
                End If
            End Set
        End Property
    
        Private _tblSchools As TrackableCollection(Of Tortenix.DataObject.Models.tblSchool)
        <DataMember()>
        Public Property tblSchools As TrackableCollection(Of Tortenix.DataObject.Models.tblSchool)
            Get
                If _tblSchools Is Nothing Then
                    _tblSchools = New TrackableCollection(Of Tortenix.DataObject.Models.tblSchool)()
                    AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                End If
                Return _tblSchools
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblSchool))
                If Not Object.ReferenceEquals(_tblSchools, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblSchools Is Nothing) Then
                        RemoveHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    _tblSchools = value
                    If _tblSchools IsNot Nothing Then
                        AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
                    End If
                    OnNavigationPropertyChanged("tblSchools")
                End If
            End Set
        End Property
    
        Private _tblParameterPortals As TrackableCollection(Of Tortenix.DataObject.Models.tblParameterPortal)
        <DataMember()>
        Public Property tblParameterPortals As TrackableCollection(Of Tortenix.DataObject.Models.tblParameterPortal)
            Get
                If _tblParameterPortals Is Nothing Then
                    _tblParameterPortals = New TrackableCollection(Of Tortenix.DataObject.Models.tblParameterPortal)()
                    AddHandler _tblParameterPortals.CollectionChanged, AddressOf FixuptblParameterPortals
                End If
                Return _tblParameterPortals
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblParameterPortal))
                If Not Object.ReferenceEquals(_tblParameterPortals, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
        
                    If Not (_tblParameterPortals Is Nothing) Then
                        RemoveHandler _tblParameterPortals.CollectionChanged, AddressOf FixuptblParameterPortals
                    End If
                    _tblParameterPortals = value
                    If _tblParameterPortals IsNot Nothing Then
                        AddHandler _tblParameterPortals.CollectionChanged, AddressOf FixuptblParameterPortals
                    End If
                    OnNavigationPropertyChanged("tblParameterPortals")
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Called by every scalar setter after the field changes. An object that is neither Added
        ''' nor Deleted becomes Modified; Added and Deleted are left as they are. Example: an Added
        ''' record whose ProvisionTypeDsc is edited stays Added, while one in any other state turns
        ''' Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (Not (Me.ChangeTracker.State = ObjectState.Added) AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker's state; the seven collection
        ''' setters use it.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Declared Private but bound to INotifyPropertyChanged.PropertyChanged, so listeners
        ''' subscribe through the interface; both change methods above raise it.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
        ''' <summary>
        ''' Serialized as a DataMember, so a deserialized instance or a Clone arrives with its
        ''' tracker. The getter creates one on first use, so reading ChangeTracker never returns
        ''' Nothing, and the setter moves the ObjectStateChanging subscription from the old tracker
        ''' to the new one so only the current tracker drives HandleObjectStateChanging.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker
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
        ''' NonSerialized applies to field-based serialization under the Serializable attribute; the
        ''' DataContractSerializer instead reaches the tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
    
        ''' <summary>
        ''' Runs on the tracker's ObjectStateChanging event; a move to Deleted empties all seven
        ''' child collections, and each Clear passes through that collection's Fixup handler.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
                
            End If
        End Sub
    
        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod; every Fixup handler
        ''' returns at once while it is set.
        ''' </summary>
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
        ''' Runs before the serializer fills any member, so filling the collections triggers no
        ''' back-reference changes and no tracking records.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub
    
        ''' <summary>
        ''' Runs after all members are read: fixup works again and tracking is switched on, so edits
        ''' made after deserialization or Clone are recorded from that point on.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
    
        ''' <summary>
        ''' Overridable, so a derived class with further navigation properties can clear those too.
        ''' Each Clear reads the property, so a collection not yet created is first created empty
        ''' and then cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
    
            Me.tblActivityPlans.Clear()
            Me.tblBillingTypes.Clear()
            Me.tblCalendarExcludeDates.Clear()
            Me.tblProspectus.Clear()
            Me.tblProvisionPeriods.Clear()
            Me.tblSchools.Clear()
            Me.tblParameterPortals.Clear()
        
        End Sub
    
        ''' <summary>
        ''' Keeps both sides of the link in step when tblActivityPlans changes: added items get
        ''' their tblProvisionType pointed at this object, removed items are detached only if they
        ''' still point here, and the tracker is told only while this object's tracking is on.
        ''' </summary>
        Private Sub FixuptblActivityPlans(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    ' The back-reference is set whether or not tracking is on, so the object graph
                    ' stays consistent even for untracked objects.
                    CType(item, Tortenix.DataObject.Models.tblActivityPlan).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked parent starts tracking too, so its later
                        ' edits are recorded; a child already tracking is left as it is.
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        ' The string passed here names the collection property and has to match it
                        ' exactly.
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    ' The reference check leaves alone a child already pointed at another
                    ' provision type, so moving a child to a new parent first is not undone when
                    ' it is then removed here.
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblActivityPlan).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblActivityPlan).tblProvisionType = Nothing
                       
                    End If
                    ' The removal is recorded whether or not the back-reference was cleared above.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityPlans", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup as FixuptblActivityPlans for tblBillingTypes, recorded under the name
        ''' "tblBillingTypes".
        ''' </summary>
        Private Sub FixuptblBillingTypes(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblBillingType).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblBillingTypes", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblBillingType).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblBillingType).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblBillingTypes", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup for tblCalendarExcludeDates; children of that type get this object as their
        ''' tblProvisionType on add and lose it on removal.
        ''' </summary>
        Private Sub FixuptblCalendarExcludeDates(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblCalendarExcludeDate).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCalendarExcludeDates", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblCalendarExcludeDate).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblCalendarExcludeDate).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCalendarExcludeDates", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup for tblProspectus, whose items are of type tblProspectu; the recorded name is
        ''' the collection name "tblProspectus".
        ''' </summary>
        Private Sub FixuptblProspectus(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblProspectu).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblProspectu).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblProspectu).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProspectus", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup for tblProvisionPeriods, with the same early return during deserialization.
        ''' </summary>
        Private Sub FixuptblProvisionPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblProvisionPeriod).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProvisionPeriods", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblProvisionPeriod).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblProvisionPeriod).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProvisionPeriods", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup for tblSchools; items entered through AddEntityToCollection also arrive here.
        ''' </summary>
        Private Sub FixuptblSchools(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblSchool).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblSchool).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblSchool).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
                    End If
                Next
            End If
        
        End Sub
    
        ''' <summary>
        ''' Same fixup for tblParameterPortals, the last of the seven collections cleared by
        ''' ClearNavigationProperties.
        ''' </summary>
        Private Sub FixuptblParameterPortals(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
        
            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    CType(item, Tortenix.DataObject.Models.tblParameterPortal).tblProvisionType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If (Not (CType(item, IObjectWithChangeTracker).ChangeTracker.ChangeTrackingEnabled)) Then
                            CType(item, IObjectWithChangeTracker).StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblParameterPortals", item)
                    End If
                Next
            End If
        
            If e.OldItems IsNot Nothing Then
                For Each item In e.OldItems
                    If ReferenceEquals(CType(item, Tortenix.DataObject.Models.tblParameterPortal).tblProvisionType, Me) Then
                        CType(item, Tortenix.DataObject.Models.tblParameterPortal).tblProvisionType = Nothing
                       
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterPortals", item)
                    End If
                Next
            End If
        
        End Sub
    
    End Class
End Namespace
