' Defines an entity record with a Guid key, a description, four numbered range/amount pairs, an
' amount type, an archive flag, an optional link to one activity group and a collection of
' schools. Each value setter records the old value on the change tracker and raises
' PropertyChanged, which also moves the tracker state to Modified. Navigation setters and the
' schools collection's change handler run fixup methods that keep both sides of each relationship
' and the ActivityGroup key in step. An IsDeserializing flag set around deserialization suppresses
' that fixup until the graph is built, then turns tracking on. The IRecordCard members let generic
' code read the key and description, add or remove related schools, and deep-copy the record.
Imports System
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.IO
Imports Tortenix.DataObject.Models.tblSchool
Imports Tortenix.DataObject.Models.tblActivityGroup

Namespace Models

''' <summary>
''' IsReference:=True makes the data contract serializer write shared objects once and refer back to
''' them, so the cycles between this record, its activity group and its schools serialize without
''' endless recursion.
''' </summary>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityGroup))>
<KnownType(GetType(tblSchool))>
<Serializable()>
Public Class tblAllocHour
   Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

   ''' <summary>
   ''' Assignments go through the property setters, and each setter skips equal values; for example
   ''' Band1Range = 0 does nothing on a fresh object because the field already holds 0, and
   ''' ActivityGroup = Nothing is likewise a no-op.
   ''' </summary>
   Public Sub New()
      AllocHoursPlan = Guid.NewGuid()
      AllocHoursPlanDsc = ""
      Band1Range = 0
      Band2Range = 0
      Band3Range = 0
      Band4Range = 0
      Band1Amount = 0
      Band2Amount = 0
      Band3Amount = 0
      Band4Amount = 0
      ActivityGroup = Nothing
      AmountType = "P"
   End Sub

#Region "Record Card"

   Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
      Get
         Return AllocHoursPlanDsc
      End Get
   End Property

   Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
      Get
         Return AllocHoursPlan
      End Get
   End Property

   ''' <summary>
   ''' Names the same property that RecordCardID reads, so generic code can look up the key column
   ''' by name.
   ''' </summary>
   Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
      Get
         Return "AllocHoursPlan"
      End Get
   End Property

   ''' <summary>
   ''' Goes through the Archive setter, so the change is recorded on the tracker like any edit.
   ''' </summary>
   Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
      Me.Archive = Archive
   End Sub

   Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
      Return Archive
   End Function

   ''' <summary>
   ''' Marks the record as deleted through MarkAsDeleted; if that moves the tracker to Deleted,
   ''' HandleObjectStateChanging clears the navigation properties.
   ''' </summary>
   Public Sub Delete() Implements IRecordCard.Delete
      Me.MarkAsDeleted()
   End Sub

   ''' <summary>
   ''' Reads the backing field directly, which gives the same value as AllocHoursPlan without going
   ''' through the property.
   ''' </summary>
   Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
      Return _allocHoursPlan
   End Function

   Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
      Return "Alloc Hour"
   End Function

   ''' <summary>
   ''' The key AllocHoursPlan and the navigation properties are left out; ActivityGroup appears as
   ''' the raw Guid key rather than the related object.
   ''' </summary>
   Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
      Dim output As New List(Of String)

      output.Add("AllocHoursPlanDsc")
      output.Add("Band1Range")
      output.Add("Band2Range")
      output.Add("Band3Range")
      output.Add("Band4Range")
      output.Add("Band1Amount")
      output.Add("Band2Amount")
      output.Add("Band3Amount")
      output.Add("Band4Amount")
      output.Add("AmountType")
      output.Add("ActivityGroup")
      output.Add("Archive")

      Return output
   End Function

   Public Function GetParentEntityType(foreignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
      ' The match is case-insensitive, so "ActivityGroup" and "activitygroup" both map to
      ' tblActivityGroup; any other name falls through and returns Nothing.
      Select Case foreignKeyPropertyName.ToLower
         Case "activitygroup"
            Return GetType(tblActivityGroup)
         Case Else
      End Select
      Return Nothing
   End Function

   Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
      Return "tblAllocHours"
   End Function

   Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
      Dim typ As Type = Entity.GetType()

      ' The type must match exactly, so a subclass of tblSchool returns False; adding fires
      ' FixuptblSchools, which points the school back at this record.
      If typ Is GetType(tblSchool) Then
         tblSchools.Add(DirectCast(Entity, tblSchool))
         Return True
      End If

      Return False
   End Function

   Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
      Dim typ As Type = Entity.GetType()

      ' Returns True for any tblSchool, even one that was not in the collection; removal fires
      ' FixuptblSchools, which clears the school's back reference if it still points here.
      If typ Is GetType(tblSchool) Then
         tblSchools.Remove(DirectCast(Entity, tblSchool))
         Return True
      End If

      Return False
   End Function

   ''' <summary>
   ''' Deep copy by a data contract round trip through memory; related objects reachable through
   ''' DataMember properties and the change tracker come along, and OnDeserializedMethod enables
   ''' tracking on the copy.
   ''' </summary>
   Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
      Dim context As DataContractSerializer = New DataContractSerializer(GetType(tblAllocHour))
      Using MemoryStream As New MemoryStream()
         context.WriteObject(MemoryStream, Me)
         MemoryStream.Position = 0
         Return DirectCast(context.ReadObject(MemoryStream), tblAllocHour)
      End Using
   End Function

#End Region

#Region" Primitive Properties"

   <DataMember()>
   Public Property AllocHoursPlan() As Global.System.Guid
      Get
         Return _allocHoursPlan
      End Get
      Set(value As Global.System.Guid)
         ' A changed key is refused while the record is tracked in any state but Added; unlike the
         ' other setters, no original value is recorded for it.
         If Not Object.Equals(_allocHoursPlan, value) Then
            If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
               Throw New InvalidOperationException("The property 'AllocHoursPlan' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
            End If
            _allocHoursPlan = value
            OnPropertyChanged("AllocHoursPlan")
         End If
      End Set
   End Property
   Private _allocHoursPlan As Global.System.Guid

   <DataMember()>
   Public Property AllocHoursPlanDsc() As Global.System.String
      Get
         Return _allocHoursPlanDsc
      End Get
      Set(value As Global.System.String)
         ' Each value setter follows the same order: compare, record the old value, assign, then
         ' notify, so an equal value neither logs an original nor marks the record Modified.
         If Not Object.Equals(_allocHoursPlanDsc, value) Then
            ChangeTracker.RecordOriginalValue("AllocHoursPlanDsc", _allocHoursPlanDsc)
            _allocHoursPlanDsc = value
            OnPropertyChanged("AllocHoursPlanDsc")
         End If
      End Set
   End Property
   Private _allocHoursPlanDsc As Global.System.String

   <DataMember()>
   Public Property Band1Range() As Global.System.Int32
      Get
         Return _band1Range
      End Get
      Set(value As Global.System.Int32)
         If Not Object.Equals(_band1Range, value) Then
            ChangeTracker.RecordOriginalValue("Band1Range", _band1Range)
            _band1Range = value
            OnPropertyChanged("Band1Range")
         End If
      End Set
   End Property
   Private _band1Range As Global.System.Int32

   <DataMember()>
   Public Property Band2Range() As Global.System.Int32
      Get
         Return _band2Range
      End Get
      Set(value As Global.System.Int32)
         If Not Object.Equals(_band2Range, value) Then
            ChangeTracker.RecordOriginalValue("Band2Range", _band2Range)
            _band2Range = value
            OnPropertyChanged("Band2Range")
         End If
      End Set
   End Property
   Private _band2Range As Global.System.Int32

   <DataMember()>
   Public Property Band3Range() As Global.System.Int32
      Get
         Return _band3Range
      End Get
      Set(value As Global.System.Int32)
         If Not Object.Equals(_band3Range, value) Then
            ChangeTracker.RecordOriginalValue("Band3Range", _band3Range)
            _band3Range = value
            OnPropertyChanged("Band3Range")
         End If
      End Set
   End Property
   Private _band3Range As Global.System.Int32

   <DataMember()>
   Public Property Band4Range() As Global.System.Int32
      Get
         Return _band4Range
      End Get
      Set(value As Global.System.Int32)
         If Not Object.Equals(_band4Range, value) Then
            ChangeTracker.RecordOriginalValue("Band4Range", _band4Range)
            _band4Range = value
            OnPropertyChanged("Band4Range")
         End If
      End Set
   End Property
   Private _band4Range As Global.System.Int32

   <DataMember()>
   Public Property Band1Amount() As Global.System.Double
      Get
         Return _band1Amount
      End Get
      Set(value As Global.System.Double)
         If Not Object.Equals(_band1Amount, value) Then
            ChangeTracker.RecordOriginalValue("Band1Amount", _band1Amount)
            _band1Amount = value
            OnPropertyChanged("Band1Amount")
         End If
      End Set
   End Property
   Private _band1Amount As Global.System.Double

   <DataMember()>
   Public Property Band2Amount() As Global.System.Double
      Get
         Return _band2Amount
      End Get
      Set(value As Global.System.Double)
         If Not Object.Equals(_band2Amount, value) Then
            ChangeTracker.RecordOriginalValue("Band2Amount", _band2Amount)
            _band2Amount = value
            OnPropertyChanged("Band2Amount")
         End If
      End Set
   End Property
   Private _band2Amount As Global.System.Double

   <DataMember()>
   Public Property Band3Amount() As Global.System.Double
      Get
         Return _band3Amount
      End Get
      Set(value As Global.System.Double)
         If Not Object.Equals(_band3Amount, value) Then
            ChangeTracker.RecordOriginalValue("Band3Amount", _band3Amount)
            _band3Amount = value
            OnPropertyChanged("Band3Amount")
         End If
      End Set
   End Property
   Private _band3Amount As Global.System.Double

   <DataMember()>
   Public Property Band4Amount() As Global.System.Double
      Get
         Return _band4Amount
      End Get
      Set(value As Global.System.Double)
         If Not Object.Equals(_band4Amount, value) Then
            ChangeTracker.RecordOriginalValue("Band4Amount", _band4Amount)
            _band4Amount = value
            OnPropertyChanged("Band4Amount")
         End If
      End Set
   End Property
   Private _band4Amount As Global.System.Double

   <DataMember()>
   Public Property AmountType() As Global.System.String
      Get
         Return _amountType
      End Get
      Set(value As Global.System.String)
         If Not Object.Equals(_amountType, value) Then
            ChangeTracker.RecordOriginalValue("AmountType", _amountType)
            _amountType = value
            OnPropertyChanged("AmountType")
         End If
      End Set
   End Property
   Private _amountType As Global.System.String

   <DataMember()>
   Public Property ActivityGroup() As Global.System.Nullable(Of Global.System.Guid)
      Get
         Return _activityGroup
      End Get
      Set(value As Global.System.Nullable(Of Global.System.Guid))
         ' If the loaded activity group has a different key, the reference is dropped so key and
         ' object never disagree. For example, with the group's key G1 and value G2, the nested
         ' fixup briefly sets ActivityGroup to Nothing before this setter stores G2, so
         ' PropertyChanged fires twice.
         If Not Object.Equals(_activityGroup, value) Then
            ChangeTracker.RecordOriginalValue("ActivityGroup", _activityGroup)
            ' Skipped while deserializing, because the navigation object may be set in any order
            ' relative to the key.
            If Not IsDeserializing Then
               If Me.tblActivityGroup IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityGroup.ActivityGroup, value) Then
                  Me.tblActivityGroup = Nothing
               End If
            End If
            _activityGroup = value
            OnPropertyChanged("ActivityGroup")
         End If
      End Set
   End Property
   Private _activityGroup As Global.System.Nullable(Of Global.System.Guid)

   <DataMember()>
   Public Property Archive() As Global.System.Boolean
      Get
         Return _archive
      End Get
      Set(value As Global.System.Boolean)
         If Not Object.Equals(_archive, value) Then
            ChangeTracker.RecordOriginalValue("Archive", _archive)
            _archive = value
            OnPropertyChanged("Archive")
         End If
      End Set
   End Property
   Private _archive As Global.System.Boolean

#End Region

#Region "Navigation Properties"
   <DataMember()>
   Public Property tblActivityGroup() As tblActivityGroup
      Get
         Return _tblActivityGroup
      End Get
      Set(value As Global.Tortenix.DataObject.Models.tblActivityGroup)
         ' The new reference is stored before fixup so FixuptblActivityGroup sees it through
         ' Me.tblActivityGroup while the old one is passed in.
         If Not Object.ReferenceEquals(_tblActivityGroup, value) Then
            Dim previousValue As Global.Tortenix.DataObject.Models.tblActivityGroup = _tblActivityGroup
            _tblActivityGroup = value
            FixuptblActivityGroup(previousValue)
            OnNavigationPropertyChanged("tblActivityGroup")
         End If
      End Set
   End Property
   Private _tblActivityGroup As Global.Tortenix.DataObject.Models.tblActivityGroup

   <DataMember()>
   Public Property tblSchools() As TrackableCollection(Of tblSchool)
      Get
         ' Created on first read with the fixup handler attached, so every add or remove is fixed
         ' up even if the collection was never assigned.
         If _tblSchools Is Nothing Then
            _tblSchools = New TrackableCollection(Of tblSchool)()
            AddHandler _tblSchools.CollectionChanged, AddressOf FixuptblSchools
         End If
         Return _tblSchools
      End Get
      Set(value As TrackableCollection(Of tblSchool))
         If Not Object.ReferenceEquals(_tblSchools, value) Then
            ' The collection can only be replaced while tracking is off, such as during
            ' deserialization; the handler moves from the old collection to the new one so the old
            ' one stops fixing up this record.
            If ChangeTracker.ChangeTrackingEnabled Then
               Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
            End If

            If _tblSchools IsNot Nothing Then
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
   Private _tblSchools As TrackableCollection(Of tblSchool)

#End Region

#Region "ChangeTracking"

   Protected Overridable Sub OnPropertyChanged(propertyName As String)
      ' Added and Deleted states are kept; any other state becomes Modified, for example Unchanged
      ' turns into Modified after an edit.
      If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
         ChangeTracker.State = ObjectState.Modified
      End If
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
   End Sub

   ''' <summary>
   ''' Navigation changes only notify and leave the state alone; relationship changes are recorded
   ''' through OriginalValues and the collection records instead.
   ''' </summary>
   Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
   End Sub

   Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

   ''' <summary>
   ''' NonSerialized keeps the tracker out of binary serialization, while the DataMember property
   ''' below carries it in data contract serialization.
   ''' </summary>
   <NonSerialized>
   Private _changeTracker As ObjectChangeTracker

   <DataMember()>
   Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
      Get
         ' Created on first access with the state-change handler attached, so a move to Deleted
         ' always clears navigation properties.
         If _changeTracker Is Nothing Then
            _changeTracker = New ObjectChangeTracker()
            AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
         End If
         Return _changeTracker
      End Get
      Set(value As ObjectChangeTracker)

         ' Moving the subscription keeps only the current tracker able to trigger
         ' ClearNavigationProperties.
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
      If e.NewState = ObjectState.Deleted Then
         ClearNavigationProperties()
      End If
   End Sub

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
   ''' Set before members are read, so setters and fixup methods see a half-built graph and skip
   ''' relationship work.
   ''' </summary>
   <OnDeserializing()>
   Public Sub OnDeserializingMethod(context As StreamingContext)
      IsDeserializing = True
   End Sub

   <OnDeserialized()>
   Public Sub OnDeserializedMethod(context As StreamingContext)
      ' Reading ChangeTracker here creates a tracker if none was deserialized, so tracking is
      ' always enabled afterwards.
      IsDeserializing = False
      ChangeTracker.ChangeTrackingEnabled = True
   End Sub

   Protected Overridable Sub ClearNavigationProperties()
      ' Setting the group to Nothing runs FixuptblActivityGroup, which removes this record from
      ' the group's collection and clears the ActivityGroup key.
      Me.tblActivityGroup = Nothing
      Me.tblSchools.Clear()
   End Sub


#End Region

#Region "Association Fixup"
   ''' <summary>
   ''' When skipKeys is True and the new group is Nothing, the ActivityGroup key is left unchanged
   ''' instead of cleared.
   ''' </summary>
   Private Sub FixuptblActivityGroup(previousValue As Global.Tortenix.DataObject.Models.tblActivityGroup, Optional skipKeys As Boolean = False)
      If IsDeserializing Then
         Return
      End If

      ' Removing from the previous group's collection keeps this record listed under at most one
      ' group.
      If previousValue IsNot Nothing AndAlso previousValue.tblAllocHours.Contains(Me) Then
         previousValue.tblAllocHours.Remove(Me)
      End If

      If Me.tblActivityGroup IsNot Nothing Then
         If Not Me.tblActivityGroup.tblAllocHours.Contains(Me) Then
            Me.tblActivityGroup.tblAllocHours.Add(Me)
         End If

         ' Copies the parent's key so the foreign key follows the navigation reference.
         Me.ActivityGroup = Me.tblActivityGroup.ActivityGroup
      ElseIf Not skipKeys Then
         Me.ActivityGroup = Nothing
      End If

      If ChangeTracker.ChangeTrackingEnabled Then
         ' Setting the group back to its recorded original undoes the change. For example, with
         ' original A, setting B records A, and setting A again finds A stored and removes the
         ' entry.
         If ChangeTracker.OriginalValues.ContainsKey("tblActivityGroup") AndAlso ChangeTracker.OriginalValues("tblActivityGroup") Is Me.tblActivityGroup Then
            ChangeTracker.OriginalValues.Remove("tblActivityGroup")
         Else
            ChangeTracker.RecordOriginalValue("tblActivityGroup", previousValue)
         End If
         ' Starts tracking on the new group so changes on both sides of the relationship are
         ' recorded.
         If Me.tblActivityGroup IsNot Nothing AndAlso Not Me.tblActivityGroup.ChangeTracker.ChangeTrackingEnabled Then
            Me.tblActivityGroup.StartTracking()
         End If
      End If
   End Sub

   Private Sub FixuptblSchools(sender As Object, e As NotifyCollectionChangedEventArgs)
      If IsDeserializing Then
         Return
      End If

      If e.NewItems IsNot Nothing Then
         ' Each added school is pointed back at this record, and while tracking it is started on
         ' the school and the addition is logged.
         For Each item As tblSchool In e.NewItems
            item.tblAllocHour = Me
            If ChangeTracker.ChangeTrackingEnabled Then
               If Not item.ChangeTracker.ChangeTrackingEnabled Then
                  item.StartTracking()
               End If
               ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", item)
            End If
         Next
      End If

      If e.OldItems IsNot Nothing Then
         For Each item As tblSchool In e.OldItems
            ' A removed school is only cleared if it still points here, so one already moved to
            ' another record keeps its new parent.
            If ReferenceEquals(item.tblAllocHour, Me) Then
               item.tblAllocHour = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
               ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", item)
            End If
         Next
      End If
   End Sub

#End Region

End Class

End Namespace
