' An activity-group entity that holds its key, description, type codes and foreign keys, records
' its own changes, and keeps both ends of each relationship consistent. Primitive setters record
' the old value and, through OnPropertyChanged, mark the object Modified. Foreign-key setters drop
' a loaded related object whose key no longer matches. Reference navigation setters call a Fixup
' method that moves this object between the parents' tblActivityGroups collections and copies the
' parent's key back. Collection navigation properties send CollectionChanged to fixups that point
' each child at this group. Deserialization suspends every fixup through IsDeserializing and turns
' tracking on once the graph has been read.
Imports System.Data.Entity

Imports System.ServiceModel
Imports System.Runtime.Serialization
Imports System.IO
Imports System.ComponentModel

Namespace Models

''' <summary>
''' KnownType lists every related type that can appear in the serialized graph, so
''' DataContractSerializer, including the round trip in Clone, can read them back. IsReference:=True
''' writes each shared object once, so cycles such as group to activity and back are kept as
''' references.
''' </summary>
<Serializable()> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(tblActivity))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(tblActivityClassification))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(tblActivityType))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(tblVATCode))> _
<System.Runtime.Serialization.KnownTypeAttribute(GetType(tblAllocHour))> _
<DataContract(IsReference:=True)> _
Public Class tblActivityGroup
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Unlike the other primitives, it records no original value and may change only
    ''' while tracking is off or the object is still Added.
    ''' </summary>
    <DataMember()> _
    Public Property ActivityGroup As Guid
        Get
            Return _activityGroup
        End Get
        Set(value As Guid)
            ' Object.Equals also compares Nothing safely, so assigning the current value does
            ' nothing: no tracking entry, no event and no state change.
            If Object.Equals(_activityGroup, value) = False Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ActivityGroup' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me._activityGroup = value
                Me.OnPropertyChanged("ActivityGroup")
            End If
        End Set
    End Property
    Private _activityGroup As Guid

    <DataMember()> _
    Public Property ActivityGroupDsc As String
        Get
            Return _activityGroupDsc
        End Get
        Set(value As String)
            If Object.Equals(_activityGroupDsc, value) = False Then
                ' The old value is handed to the tracker before the field is overwritten, so the
                ' tracker sees the value from before the edit.
                Me.ChangeTracker.RecordOriginalValue("ActivityGroupDsc", _activityGroupDsc)
                Me._activityGroupDsc = value
                Me.OnPropertyChanged("ActivityGroupDsc")
            End If
        End Set
    End Property
    Private _activityGroupDsc As String

    <DataMember()> _
    Public Property ActivityType As String
        Get
            Return _activityType
        End Get
        Set(value As String)
            If Object.Equals(_activityType, value) = False Then
                Me.ChangeTracker.RecordOriginalValue("ActivityType", _activityType)
                ' If a loaded tblActivityType carries a different key, the reference is dropped so
                ' the object and the code cannot disagree. Setting it to Nothing runs
                ' FixuptblActivityType, which removes this group from the old type's collection
                ' but writes no key back. This is skipped while deserializing so that the order of
                ' members in the stream cannot wipe a reference that was already read.
                If Not Me.IsDeserializing Then
                    If Me.tblActivityType IsNot Nothing AndAlso Object.Equals(Me.tblActivityType.ActivityType, value) = False Then
                        Me.tblActivityType = Nothing
                    End If
                End If
                Me._activityType = value
                Me.OnPropertyChanged("ActivityType")
            End If
        End Set
    End Property
    Private _activityType As String

    ''' <summary>
    ''' Plain string with no related object: GetParentEntityType returns Nothing for it.
    ''' </summary>
    <DataMember()> _
    Public Property ContractType As String
        Get
            Return _contractType
        End Get
        Set(value As String)
            If Object.Equals(_contractType, value) = False Then
                Me.ChangeTracker.RecordOriginalValue("ContractType", _contractType)
                Me._contractType = value
                Me.OnPropertyChanged("ContractType")
            End If
        End Set
    End Property
    Private _contractType As String

    <DataMember()> _
    Public Property ActivityClassification As Guid
        Get
            Return _activityClassification
        End Get
        Set(value As Guid)
            If Object.Equals(_activityClassification, value) = False Then
                Me.ChangeTracker.RecordOriginalValue("ActivityClassification", Me._activityClassification)
                ' Same rule as ActivityType. For example, if a classification with key K is loaded
                ' and this is set to G, the reference is cleared; setting K again keeps it.
                If Not Me.IsDeserializing Then
                    If Me.tblActivityClassification IsNot Nothing AndAlso Object.Equals(Me.tblActivityClassification.ActivityClassification, value) = False Then
                        Me.tblActivityClassification = Nothing
                    End If
                End If
                Me._activityClassification = value
                Me.OnPropertyChanged("ActivityClassification")
            End If
        End Set
    End Property
    Private _activityClassification As Guid

    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' Goes through the same recording path as the other primitives, so SetArchive marks
            ' the object Modified as well.
            If Object.Equals(_archive, value) = False Then
                Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                Me._archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property VATCode As Guid
        Get
            Return _vATCode
        End Get
        Set(value As Guid)
            If Object.Equals(_vATCode, value) = False Then
                Me.ChangeTracker.RecordOriginalValue("VATCode", Me._vATCode)
                ' Drops a loaded VAT code whose VATCode differs from the new key, as for the other
                ' foreign keys.
                If Not Me.IsDeserializing Then
                    If Me.tblVATCode IsNot Nothing AndAlso Object.Equals(Me.tblVATCode.VATCode, value) = False Then
                        Me.tblVATCode = Nothing
                    End If
                End If
                Me._vATCode = value
                Me.OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
    Private _vATCode As Guid

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Created on first read with the fixup handler attached, so callers such as
    ''' AddEntityToCollection never get Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivities As TrackableCollection(Of tblActivity)
        Get
            If _tblActivities Is Nothing Then
                _tblActivities = New TrackableCollection(Of tblActivity)
                AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
            End If
            Return _tblActivities
        End Get
        Set(value As TrackableCollection(Of tblActivity))
            If Not Object.ReferenceEquals(_tblActivities, value) Then
                ' Replacing the collection is allowed only while tracking is off. The items of the
                ' old collection are not fixed up, because only the handler is moved.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblActivities IsNot Nothing Then
                    RemoveHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                _tblActivities = value
                If _tblActivities IsNot Nothing Then
                    AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                ' Replacing the collection raises PropertyChanged but does not change the object's
                ' state.
                OnNavigationPropertyChanged("tblActivities")
            End If
        End Set
    End Property
    Private _tblActivities As TrackableCollection(Of tblActivity)

    <DataMember()> _
    Public Property tblActivityClassification As tblActivityClassification
        Get
            Return _tblActivityClassification
        End Get
        Set(value As tblActivityClassification)
            ' Compared by reference. The old value is kept so the fixup can remove this group from
            ' the previous parent after the field holds the new one.
            If Not Object.ReferenceEquals(_tblActivityClassification, value) Then
                Dim previousValue As tblActivityClassification = Me._tblActivityClassification
                _tblActivityClassification = value
                Me.FixuptblActivityClassification(previousValue)
                Me.OnNavigationPropertyChanged("tblActivityClassification")
            End If
        End Set
    End Property
    Private _tblActivityClassification As tblActivityClassification

    <DataMember()> _
    Public Property tblActivityType As tblActivityType
        Get
            Return _tblActivityType
        End Get
        Set(value As tblActivityType)
            If Not Object.ReferenceEquals(_tblActivityType, value) Then
                Dim previousValue As tblActivityType = Me._tblActivityType
                _tblActivityType = value
                Me.FixuptblActivityType(previousValue)
                Me.OnNavigationPropertyChanged("tblActivityType")
            End If
        End Set
    End Property
    Private _tblActivityType As tblActivityType

    <DataMember()> _
    Public Property tblVATCode As tblVATCode
        Get
            Return _tblVATCode
        End Get
        Set(value As tblVATCode)
            If Not Object.ReferenceEquals(_tblVATCode, value) Then
                Dim previousValue As tblVATCode = Me._tblVATCode
                _tblVATCode = value
                Me.FixuptblVATCode(previousValue)
                Me.OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property
    Private _tblVATCode As tblVATCode

    ''' <summary>
    ''' Same lazy creation and replace rules as tblActivities, wired to FixuptblAllocHours.
    ''' </summary>
    <DataMember()> _
    Public Property tblAllocHours As TrackableCollection(Of tblAllocHour)
        Get
            If _tblAllocHours Is Nothing Then
                _tblAllocHours = New TrackableCollection(Of tblAllocHour)
                AddHandler _tblAllocHours.CollectionChanged, AddressOf FixuptblAllocHours
            End If
            Return _tblAllocHours
        End Get
        Set(value As TrackableCollection(Of tblAllocHour))
            If Not Object.ReferenceEquals(_tblAllocHours, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblAllocHours IsNot Nothing Then
                    RemoveHandler _tblAllocHours.CollectionChanged, AddressOf FixuptblAllocHours
                End If
                _tblAllocHours = value
                If _tblAllocHours IsNot Nothing Then
                    AddHandler _tblAllocHours.CollectionChanged, AddressOf FixuptblAllocHours
                End If
                OnNavigationPropertyChanged("tblAllocHours")
            End If
        End Set
    End Property
    Private _tblAllocHours As TrackableCollection(Of tblAllocHour)

#End Region

    ''' <summary>
    ''' Every assignment runs through a setter. A fresh Guid makes each new group's key unique.
    ''' Nothing for a Guid is Guid.Empty, so the ActivityClassification line changes nothing when
    ''' the field is already empty. The string lines replace Nothing with "" and are recorded.
    ''' </summary>
    Public Sub New()
        Me.ActivityGroup = Guid.NewGuid()
        Me.ActivityGroupDsc = ""
        Me.ActivityType = ""
        Me.ActivityClassification = Nothing
        Me.ContractType = ""
    End Sub

#Region "RecordCard"

    ''' <summary>
    ''' Exposes the description and the key through IRecordCard, so generic code can show and
    ''' identify the group without knowing its type.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.ActivityGroupDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ActivityGroup
        End Get
    End Property

    ''' <summary>
    ''' This literal has to match the key property's name, because it names the column that holds
    ''' RecordCardID.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "ActivityGroup"
        End Get
    End Property
    ''' <summary>
    ''' Goes through the property, so archiving is recorded and marks the object Modified like any
    ''' other edit.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function
#End Region

    ''' <summary>
    ''' If MarkAsDeleted moves the tracker to Deleted, HandleObjectStateChanging clears every
    ''' navigation property first.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly. The result is the same value as ActivityGroup and
    ''' RecordCardID.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._activityGroup
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Activity Group"
    End Function

    ''' <summary>
    ''' Lists only the editable primitive properties. The key ActivityGroup and all navigation
    ''' properties are left out. A new list is built on every call.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lProperties As New List(Of String)
        lProperties.Add("ActivityGroupDsc")
        lProperties.Add("ActivityType")
        lProperties.Add("ContractType")
        lProperties.Add("ActivityClassification")
        lProperties.Add("Archive")
        lProperties.Add("VATCode")
        Return lProperties
    End Function

    ''' <summary>
    ''' Matching ignores case through ToLower. For example, "VATCode" becomes "vatcode" and returns
    ''' tblVATCode. Names with no parent, such as "ContractType", fall through to Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "activityclassification" : Return GetType(tblActivityClassification)
            Case "activitytype" : Return GetType(tblActivityType)
            Case "vatcode" : Return GetType(tblVATCode)

        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblActivityGroups"
    End Function

    ''' <summary>
    ''' Dispatches on the exact runtime type. Adding to the collection fires the fixup, so the
    ''' child's tblActivityGroup becomes this group. Other types return False and nothing changes.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblActivity) : Me.tblActivities.Add(Entity) : Return True
            Case GetType(tblAllocHour) : Me.tblAllocHours.Add(Entity) : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' True only means the type matched. The result of Remove is ignored, so an item that was not
    ''' in the collection still gives True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblActivity) : Me.tblActivities.Remove(Entity) : Return True
            Case GetType(tblAllocHour) : Me.tblAllocHours.Remove(Entity) : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' A deep copy made by a serializer round trip in memory. Navigation properties and
    ''' ChangeTracker are data members, so the whole reachable graph and the tracker state are
    ''' copied too. Reading the copy runs OnDeserializedMethod, so the clone comes back with
    ''' tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dcs = New DataContractSerializer(GetType(tblActivityGroup))
        Using stream As New MemoryStream
            dcs.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(dcs.ReadObject(stream), tblActivityGroup)
        End Using
    End Function

#Region "INotifyPropertyChanged Implementation"

    ''' <summary>
    ''' Only objects outside the Added and Deleted states become Modified. An Added object stays
    ''' Added and a Deleted one stays Deleted, whatever is edited afterwards.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Relationship changes raise the event without touching the state. The fixup methods record
    ''' them in the tracker separately.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private, so handlers can attach only through INotifyPropertyChanged.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Created on first read. The setter moves the state handler from the old tracker to the new
    ''' one, so only the current tracker's transitions can clear navigation properties.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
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
    ''' NonSerialized affects only formatter serialization. DataContractSerializer reads and writes
    ''' the tracker through the ChangeTracker data member instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' On a move to Deleted the relationships are cut before the state changes, so parents and
    ''' children stop referring to this group.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Set only by the serialization callbacks. Foreign-key setters and all fixups check it so they
    ''' do not act on a half-read graph.
    ''' </summary>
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
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Tracking is turned on only after every member has been read, so values assigned during
    ''' deserialization are not recorded as edits.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clearing each collection fires its fixup, which detaches the children. Setting each
    ''' reference to Nothing fires a fixup that removes this group from the parent's collection. The
    ''' collection getters create empty collections here if none exist yet.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivities.Clear()
        Me.tblActivityClassification = Nothing
        Me.tblActivityType = Nothing
        Me.tblVATCode = Nothing
        Me.tblAllocHours.Clear()
    End Sub

    ' This entity type is part of one or more relationships. Navigation property
    ' change notifications will keep the association end and the navigation property
    ' in sync. The fixup could also be done using Add/Remove
    ' for collections and reference equality for references. However, this could result
    ' in an unnecessary load of the navigation property in cases where the full set of
    ' related objects is not loaded.
    Private Sub FixuptblActivityClassification(previousValue As tblActivityClassification)
        ' Return if we are in the process of deserializing an object graph.
        If (Me.IsDeserializing) Then
            Return
        End If

        ' The group leaves the previous parent's collection first and then joins the new one, so
        ' it is never listed under two classifications.
        If (previousValue IsNot Nothing AndAlso previousValue.tblActivityGroups.Contains(Me)) Then
            previousValue.tblActivityGroups.Remove(Me)
        End If
        If (Me.tblActivityClassification IsNot Nothing) Then
            If (Not Me.tblActivityClassification.tblActivityGroups.Contains(Me)) Then
                Me.tblActivityClassification.tblActivityGroups.Add(Me)
            End If
            ' Copying the key goes through the ActivityClassification setter. Because the keys now
            ' match, that setter keeps the reference instead of clearing it again, which avoids a
            ' loop back into this fixup.
            Me.ActivityClassification = Me.tblActivityClassification.ActivityClassification
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            ' Setting the reference back to the recorded original is treated as a revert. For
            ' example, A to B records A; going from B back to A finds A stored and removes the
            ' entry, so no change is left.
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityClassification") AndAlso Me.ChangeTracker.OriginalValues("tblActivityClassification") Is Me.tblActivityClassification) Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityClassification")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityClassification", previousValue)
            End If
            ' A parent attached to a tracked group starts tracking too, so later edits to it are
            ' also recorded.
            If (Me.tblActivityClassification IsNot Nothing AndAlso Not Me.tblActivityClassification.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblActivityClassification.StartTracking()
            End If
        End If
    End Sub

    ' This entity type is part of one or more relationships. Navigation property
    ' change notifications will keep the association end and the navigation property
    ' in sync. The fixup could also be done using Add/Remove
    ' for collections and reference equality for references. However, this could result
    ' in an unnecessary load of the navigation property in cases where the full set of
    ' related objects is not loaded.
    Private Sub FixuptblActivityType(previousValue As tblActivityType)
        ' Return if we are in the process of deserializing an object graph.
        If (Me.IsDeserializing) Then
            Return
        End If

        ' Same steps as the classification fixup: leave the old type, join the new one, then copy
        ' its ActivityType code through the setter.
        If (previousValue IsNot Nothing AndAlso previousValue.tblActivityGroups.Contains(Me)) Then
            previousValue.tblActivityGroups.Remove(Me)
        End If
        If (Me.tblActivityType IsNot Nothing) Then
            If (Not Me.tblActivityType.tblActivityGroups.Contains(Me)) Then
                Me.tblActivityType.tblActivityGroups.Add(Me)
            End If
            Me.ActivityType = Me.tblActivityType.ActivityType
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            ' A return to the recorded original type removes the entry. Any other change records
            ' the previous reference.
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityType") AndAlso Me.ChangeTracker.OriginalValues("tblActivityType") Is Me.tblActivityType) Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityType")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityType", previousValue)
            End If
            If (Me.tblActivityType IsNot Nothing AndAlso Not Me.tblActivityType.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblActivityType.StartTracking()
            End If
        End If
    End Sub

    ' This entity type is part of one or more relationships. Navigation property
    ' change notifications will keep the association end and the navigation property
    ' in sync. The fixup could also be done using Add/Remove
    ' for collections and reference equality for references. However, this could result
    ' in an unnecessary load of the navigation property in cases where the full set of
    ' related objects is not loaded.
    Private Sub FixuptblVATCode(previousValue As tblVATCode)
        ' Return if we are in the process of deserializing an object graph.
        If (Me.IsDeserializing) Then
            Return
        End If

        ' Detach from the old VAT code before joining the new one. Clearing the reference leaves
        ' VATCode as it was.
        If (previousValue IsNot Nothing AndAlso previousValue.tblActivityGroups.Contains(Me)) Then
            previousValue.tblActivityGroups.Remove(Me)
        End If
        If (Me.tblVATCode IsNot Nothing) Then
            If (Not Me.tblVATCode.tblActivityGroups.Contains(Me)) Then
                Me.tblVATCode.tblActivityGroups.Add(Me)
            End If
            ' Matching keys mean the VATCode setter keeps the reference it was just given.
            Me.VATCode = Me.tblVATCode.VATCode
        End If
        If (Me.ChangeTracker.ChangeTrackingEnabled) Then
            If (Me.ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso Me.ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode) Then
                Me.ChangeTracker.OriginalValues.Remove("tblVATCode")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
            End If
            ' Brings an untracked VAT code under tracking once it is linked to a tracked group.
            If (Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblVATCode.StartTracking()
            End If
        End If
    End Sub

    ' This entity type is part of one or more relationships. Navigation property
    ' change notifications will keep the association end and the navigation property
    ' in sync. The fixup could also be done using Add/Remove
    ' for collections and reference equality for references. However, this could result
    ' in an unnecessary load of the navigation property in cases where the full set of
    ' related objects is not loaded.
    Private Sub FixuptblActivities(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        ' Return if we are in the process of deserializing an object graph.
        If (Me.IsDeserializing) Then
            Return
        End If

        ' For a replacement both NewItems and OldItems are set. New items are handled first, and
        ' removals follow in the same call.
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblActivity In e.NewItems
                ' Points each added activity back at this group, so the child's reference and this
                ' collection agree.
                item.tblActivityGroup = Me
                ' While tracking is off, as during the constructor or before OnDeserializedMethod
                ' runs, additions change links only and leave no tracker entry.
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblActivities", item)
                End If
            Next

        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblActivity In e.OldItems
                ' The back-reference is cleared only if it still points here. An activity already
                ' moved to another group through its own reference keeps that new group.
                If (Object.ReferenceEquals(item.tblActivityGroup, Me)) Then
                    item.tblActivityGroup = Nothing
                End If
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblActivities", item)
                End If
            Next
        End If

    End Sub

    ' This entity type is part of one or more relationships. Navigation property
    ' change notifications will keep the association end and the navigation property
    ' in sync. The fixup could also be done using Add/Remove
    ' for collections and reference equality for references. However, this could result
    ' in an unnecessary load of the navigation property in cases where the full set of
    ' related objects is not loaded.
    Private Sub FixuptblAllocHours(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        ' Return if we are in the process of deserializing an object graph.
        If (Me.IsDeserializing) Then
            Return
        End If

        ' Same steps as FixuptblActivities, applied to allocation hours and recorded under
        ' "tblAllocHours".
        If (e.NewItems IsNot Nothing) Then
            For Each item As tblAllocHour In e.NewItems
                ' Each added allocation hour is pointed at this group, and an untracked one starts
                ' tracking once this group is tracked.
                item.tblActivityGroup = Me
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblAllocHours", item)
                End If
            Next

        End If
        If (e.OldItems IsNot Nothing) Then
            For Each item As tblAllocHour In e.OldItems
                ' An hour that already belongs to another group keeps that link. Only a reference
                ' to this group is cleared.
                If (Object.ReferenceEquals(item.tblActivityGroup, Me)) Then
                    item.tblActivityGroup = Nothing
                End If
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    ' Removals are recorded only while tracking is on, so the collection's
                    ' recorded changes start once tracking is enabled.
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblAllocHours", item)
                End If
            Next
        End If

    End Sub

#End Region

End Class

End Namespace
