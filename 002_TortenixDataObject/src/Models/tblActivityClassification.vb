' Defines the activity classification entity as a self-tracking record with a Guid key, a
' description, an archive flag and a collection of activity groups. Primitive setters record
' original values in the lazily created ObjectChangeTracker and mark the entity Modified through
' OnPropertyChanged. Adding items to or removing them from the group collection runs a fixup that
' keeps each group's back-reference to this classification in step and records the change when
' tracking is enabled. DataContract deserialization suspends that fixup and then turns tracking
' on, which is also how Clone produces a tracked copy.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports Tortenix.DataObject.Service
Imports System.Data

Namespace Models

<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityGroup))>
Public Class tblActivityClassification
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property ActivityClassification As Guid
        Get
            Return _activityClassification
        End Get
        Set(value As Guid)
            ' Object.Equals on boxed Guids compares values, so assigning the same key is a no-op
            ' and never throws.
            If (Not Object.Equals(_activityClassification, value)) Then
                ' The key may only change while tracking is off or the entity is still Added, so a
                ' persisted row is never re-keyed.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'ActivityClassification' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _activityClassification = value
                OnPropertyChanged("ActivityClassification")
            End If
        End Set
    End Property
    Private _activityClassification As Guid


    <DataMember()>
    Public Property ActivityClassificationDsc As String
        Get
            Return _activityClassificationDsc
        End Get
        Set(value As String)
            If (Not Object.Equals(_activityClassificationDsc, value)) Then
                ' The old value is captured before assignment so the tracker keeps the value from
                ' before the first edit.
                ChangeTracker.RecordOriginalValue("ActivityClassificationDsc", _activityClassificationDsc)
                _activityClassificationDsc = value
                OnPropertyChanged("ActivityClassificationDsc")
            End If
        End Set
    End Property
    Private _activityClassificationDsc As String

    <DataMember()>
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
    Private _archive As Boolean


#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblActivityGroups As TrackableCollection(Of tblActivityGroup)
        Get
            ' The collection is created on first read with the fixup handler attached, so items
            ' added to the default collection still get their back-reference set.
            If _tblActivityGroups Is Nothing Then
                _tblActivityGroups = New TrackableCollection(Of tblActivityGroup)()
                AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
            End If
            Return _tblActivityGroups
        End Get
        Set(value As TrackableCollection(Of tblActivityGroup))
            If Not Object.ReferenceEquals(_tblActivityGroups, value) Then
                ' Swapping the whole collection bypasses per-item recording, so it is refused once
                ' tracking is on.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is removed from the old collection so later edits to it no longer
                ' touch this entity.
                If _tblActivityGroups IsNot Nothing Then
                    RemoveHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                End If
                _tblActivityGroups = value
                If _tblActivityGroups IsNot Nothing Then
                    AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                End If
                OnNavigationPropertyChanged("tblActivityGroups")
            End If
        End Set
    End Property
    Private _tblActivityGroups As TrackableCollection(Of tblActivityGroup)

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Only primitive properties go through here; Added and Deleted are kept so a new or deleted
    ''' row is not downgraded to Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise the event without touching the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Reading ChangeTracker always yields a tracker, subscribed to state changes, even
            ' after it was set to Nothing.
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
    ''' NonSerialized affects only binary formatting; the DataContractSerializer still carries the
    ''' tracker through the DataMember property.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Moving to Deleted empties the groups, and the fixup then clears each group's
        ' back-reference and records the removals.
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

    ''' <summary>
    ''' While the serializer fills the collection, the fixup returns early because back-references
    ''' arrive in the serialized graph itself.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only after the whole object is read, so rebuilding the object is not
        ' recorded as edits.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblActivityGroups.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblActivityGroups(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            ' Each added group is pointed at this classification; if this entity is tracked, an
            ' untracked group is started too, so both ends are recorded.
            For Each newItem As tblActivityGroup In e.NewItems
                newItem.tblActivityClassification = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                        newItem.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityGroups", newItem)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each oldItem As tblActivityGroup In e.OldItems
                ' The back-reference is cleared only if it still points here, so a group already
                ' reassigned to another classification keeps its new parent.
                If ReferenceEquals(oldItem.tblActivityClassification, Me) Then
                    oldItem.tblActivityClassification = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityGroups", oldItem)
                End If
            Next
        End If
    End Sub

#End Region

''' <summary>
''' The IRecordCard members expose the description and Guid key under generic names.
''' </summary>
Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
Get
    Return Me.ActivityClassificationDsc
End Get
End Property

Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
Get
    Return Me.ActivityClassification
End Get
End Property

Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
Get
    Return "ActivityClassification"
End Get
End Property

''' <summary>
''' Going through the Archive property, rather than the field, makes the change tracked and raises
''' PropertyChanged.
''' </summary>
Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
Me.Archive = Archive
End Sub

Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
Return Me.Archive
End Function

Public Sub Delete() Implements IRecordCard.Delete
    Me.MarkAsDeleted()
End Sub

''' <summary>
''' Reads the field directly; it returns the same value as RecordCardID.
''' </summary>
Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
Return Me._activityClassification
End Function

Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
Return "Activity Classification"
End Function

''' <summary>
''' Only the description and archive flag are listed; the key and the group collection are left out.
''' </summary>
Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
    Dim L As New List(Of String)
    L.Add("ActivityClassificationDsc")
    L.Add("Archive")

Return L
End Function

''' <summary>
''' No foreign key on this entity maps to a parent type, so Nothing is returned for any name; a
''' Nothing argument throws at ToLower.
''' </summary>
Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
    Dim key As String = ForeignKeyPropertyName.ToLower
    Return Nothing
End Function

Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
Return ""
End Function

''' <summary>
''' The check matches the exact runtime type, so for a subclass of tblActivityGroup or any other
''' type it returns False and adds nothing.
''' </summary>
Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
Dim t As System.Type
    t = Entity.GetType
    If t Is GetType(tblActivityGroup) Then
        ' The Add raises CollectionChanged, so the fixup sets the back-reference and records the
        ' addition.
        Me.tblActivityGroups.Add(Entity)
        Return True
    End If
Return False
End Function

Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
Dim t As System.Type
    t = Entity.GetType
    If t Is GetType(tblActivityGroup) Then
        ' Removal triggers the same fixup for the old item.
        Me.tblActivityGroups.Remove(Entity)
        Return True
    End If
Return False
End Function

#Region "Initializer"
Public Sub New()
    ' Both assignments run through the property setters, so they go through OnPropertyChanged and
    ' the tracker on the new instance.
    Me.ActivityClassification = System.Guid.NewGuid
    Me.ActivityClassificationDsc = ""
End Sub
#End Region

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Clone is a deep copy made by a serialize and deserialize round trip: IsReference keeps
        ' shared references within the graph, the groups come along as DataMembers, and
        ' OnDeserializedMethod turns tracking on for the copy, which keeps the same key.
        Dim serializer = New DataContractSerializer(GetType(tblActivityClassification))
        Using ms As New System.IO.MemoryStream
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblActivityClassification)
        End Using
    End Function


End Class

End Namespace
