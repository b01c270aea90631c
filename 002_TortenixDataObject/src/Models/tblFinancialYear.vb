' Holds one financial year row as a change-tracked entity with a Guid key, a start date, a closed
' flag and a lazily created collection of tblFinancialPeriod children. Scalar setters record the
' previous value with the ObjectChangeTracker and mark the object Modified unless it is Added or
' Deleted. The collection's fixup handler sets each period's tblFinancialYear back-reference and
' reports additions and removals. The serializer callbacks pause that fixup while the object is
' rebuilt and then enable tracking, which also applies to copies made by Clone.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization

Namespace Models
   ''' <summary>
   ''' IsReference stops a period that points back to this year from causing the year to be written
   ''' twice, and the KnownType lets the serializer accept tblFinancialPeriod items.
   ''' </summary>
   <Serializable()> _
   <DataContract(IsReference:=true)> _
   <KnownType(GetType(tblFinancialPeriod))> _
   Public Class tblFinancialYear
       Implements IObjectWithChangeTracker, INotifyPropertyChanged
   
       ''' <summary>
       ''' The key is a new Guid and YearStart is the current local time. Both differ from the field
       ''' defaults, so both pass through the setters and have original values recorded. Closed =
       ''' False matches the default, so it is skipped. DataContractSerializer does not run this
       ''' constructor, so a deserialized year takes its values from the stream only.
       ''' </summary>
       Public Sub New()
           FinancialYear = Guid.NewGuid()
           YearStart = Date.Now
           Closed = False
       End Sub
   
   #Region "Primitive Properties"
   
       ''' <summary>
       ''' The key can change only while tracking is off or the object is Added; otherwise the
       ''' setter throws before the field changes, and no original value is recorded for it.
       ''' </summary>
       <DataMember()> _
       Public Property FinancialYear() As Guid
           Get
               Return _financialYear
           End Get
           Set(value As Guid)
               If (Not Object.Equals(_financialYear, value)) Then
                   If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                       Throw New InvalidOperationException("The property 'FinancialYear' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                   End If
                   _financialYear = value
                   OnPropertyChanged("FinancialYear")
               End If
           End Set
       End Property
       Private _financialYear As Guid
   
       ''' <summary>
       ''' Assigning an equal value does nothing; a different date records the previous one before
       ''' replacing it. Date equality compares ticks only, so two values that differ only in Kind
       ''' count as equal and are not recorded.
       ''' </summary>
       <DataMember()> _
       Public Property YearStart() As Date
           Get
               Return _yearStart
           End Get
           Set(value As Date)
               If (Not Object.Equals(_yearStart, value)) Then
                   ChangeTracker.RecordOriginalValue("YearStart", _yearStart)
                   _yearStart = value
                   OnPropertyChanged("YearStart")
               End If
           End Set
       End Property
       Private _yearStart As Date
   
       <DataMember()> _
       Public Property Closed() As Boolean
           Get
               Return _closed
           End Get
           Set(value As Boolean)
               If (Not Object.Equals(_closed, value)) Then
                   ChangeTracker.RecordOriginalValue("Closed", _closed)
                   _closed = value
                   OnPropertyChanged("Closed")
               End If
           End Set
       End Property
       Private _closed As Boolean
       
   #End Region
   #Region "Navigation Properties"
   
       ''' <summary>
       ''' The collection is created lazily with FixuptblFinancialPeriods attached. It can be
       ''' replaced only while tracking is off. The handler then moves to the new collection, and
       ''' listeners are notified without any change to the tracked state.
       ''' </summary>
       <DataMember()> _
       Public Property tblFinancialPeriods() As TrackableCollection(Of tblFinancialPeriod)
           Get
               If _tblFinancialPeriods Is Nothing Then
                   _tblFinancialPeriods = New TrackableCollection(Of tblFinancialPeriod)()
                   AddHandler _tblFinancialPeriods.CollectionChanged, AddressOf FixuptblFinancialPeriods
               End If
               Return _tblFinancialPeriods
           End Get
           Set(value As TrackableCollection(Of tblFinancialPeriod))
               If Not Object.ReferenceEquals(_tblFinancialPeriods, value) Then
                   If ChangeTracker.ChangeTrackingEnabled Then
                       Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                   End If
                   If _tblFinancialPeriods IsNot Nothing Then
                       RemoveHandler _tblFinancialPeriods.CollectionChanged, AddressOf FixuptblFinancialPeriods
                   End If
                   _tblFinancialPeriods = value
                   If _tblFinancialPeriods IsNot Nothing Then
                       AddHandler _tblFinancialPeriods.CollectionChanged, AddressOf FixuptblFinancialPeriods
                   End If
                   OnNavigationPropertyChanged("tblFinancialPeriods")
               End If
           End Set
       End Property
       Private _tblFinancialPeriods As TrackableCollection(Of tblFinancialPeriod)
   
   #End Region
   #Region "ChangeTracking"
   
       ''' <summary>
       ''' For example, an Unchanged year whose Closed goes from False to True becomes Modified,
       ''' while an Added year stays Added so it is still inserted.
       ''' </summary>
       Protected Overridable Sub OnPropertyChanged(propertyName As String)
           If ( _
                   (ChangeTracker.State <> ObjectState.Added) _
                   AndAlso (ChangeTracker.State <> ObjectState.Deleted) _
               ) Then
               ChangeTracker.State = ObjectState.Modified
           End If
           RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
       End Sub
   
       Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
           RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
       End Sub
   
       Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
   
       ''' <summary>
       ''' The tracker is created on first use with HandleObjectStateChanging attached. The setter
       ''' moves that handler between trackers, so only the current tracker can clear the periods on
       ''' deletion. The property is a DataMember, so the tracker is serialized even though the
       ''' field is NonSerialized.
       ''' </summary>
       <DataMember()> _
       Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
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
       <NonSerialized()>
       Private _changeTracker As ObjectChangeTracker
   
       ''' <summary>
       ''' A pending move to Deleted empties the periods collection, so a deleted year no longer
       ''' holds its periods.
       ''' </summary>
       Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
           If e.NewState = ObjectState.Deleted Then
               ClearNavigationProperties()
           End If
       End Sub
   
   #End Region
   #Region "Deserialization Methods"
   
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
       ''' Marks the rebuild, so the fixup ignores periods the serializer adds.
       ''' </summary>
       <OnDeserializing()> _
       Public Sub OnDeserializingMethod(context As StreamingContext)
           IsDeserializing = true
       End Sub
   
       ''' <summary>
       ''' Ends the rebuild and enables tracking. After this, the collection can no longer be
       ''' replaced and the key can change only in the Added state.
       ''' </summary>
       <OnDeserialized()> _
       Public Sub OnDeserializedMethod(context As StreamingContext)
           IsDeserializing = false
           ChangeTracker.ChangeTrackingEnabled = true
       End Sub
   
       Protected Overridable Sub ClearNavigationProperties()
           tblFinancialPeriods.Clear()
       End Sub
       
   #End Region
   #Region "Parent Property Fixup"
   
       ''' <summary>
       ''' Each added period gets this year as its parent; when this year is tracked, the period is
       ''' also made tracked and recorded as an addition. A removed period loses its parent only if
       ''' it still points here, so a period already moved to another year keeps it, and the removal
       ''' is then recorded.
       ''' </summary>
       Private Sub FixuptblFinancialPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
           If IsDeserializing Then Return
           If e.NewItems IsNot Nothing Then
               For Each item As Object In e.NewItems
                   Dim rItems As tblFinancialPeriod = CType(item, tblFinancialPeriod)
                   rItems.tblFinancialYear = Me
   
                   If ChangeTracker.ChangeTrackingEnabled Then
                       If Not (rItems.ChangeTracker.ChangeTrackingEnabled) Then
                           rItems.StartTracking()
                       End If
                       ChangeTracker.RecordAdditionToCollectionProperties("tblFinancialPeriods", rItems)
                   End If
               Next
           End If
           If e.OldItems IsNot Nothing Then
               For Each item As Object In e.OldItems
                   Dim rItems As tblFinancialPeriod = CType(item, tblFinancialPeriod)
                   If ReferenceEquals(rItems.tblFinancialYear, Me) Then
                       rItems.tblFinancialYear = Nothing
                   End If
                   If ChangeTracker.ChangeTrackingEnabled Then
                       ChangeTracker.RecordRemovalFromCollectionProperties("tblFinancialPeriods", rItems)
                   End If
               Next
           End If
       End Sub
   
   #End Region
   #Region "Public Methods"
   
       Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
           Return _financialYear
       End Function
   
       Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
           Return "Financial Year"
       End Function
   
       ''' <summary>
       ''' Builds a new list on each call, naming the two editable scalars and leaving out the key
       ''' and the periods collection.
       ''' </summary>
       Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
           Dim Properties As List(Of String) = New List(Of String)
           Properties.Add("YearStart")
           Properties.Add("Closed")
   
           Return Properties
       End Function
   
       ''' <summary>
       ''' Returns Nothing for every name. A Nothing argument throws on ToLower first.
       ''' </summary>
       Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
           Dim ChildProperty As String
           ChildProperty = ForeignKeyPropertyName.ToLower
           Return Nothing
       End Function
   
       Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
           Return ""
       End Function
   
       ''' <summary>
       ''' Accepts only an exact tblFinancialPeriod and returns False for any other type. The add
       ''' runs the fixup, which links the period to this year.
       ''' </summary>
       Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
           Dim ObjectType As Type = Entity.GetType()
           If ObjectType Is GetType(tblFinancialPeriod) Then
               tblFinancialPeriods.Add(CType(Entity, tblFinancialPeriod))
               Return True
           End If
           Return False
       End Function
   
       ''' <summary>
       ''' Returns True for a matching type even when the period was not in the collection.
       ''' </summary>
       Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
           Dim ObjectType As Type = Entity.GetType()
           If ObjectType Is GetType(tblFinancialPeriod) Then
               tblFinancialPeriods.Remove(CType(Entity, tblFinancialPeriod))
               Return True
           End If
           Return False
       End Function
   
       ''' <summary>
       ''' Copies the year and its periods by serializing them to memory and reading them back.
       ''' Position is reset so the read starts at the beginning, and OnDeserializedMethod leaves
       ''' the copy with tracking enabled.
       ''' </summary>
       Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
           Dim ser As DataContractSerializer = New DataContractSerializer(GetType(tblFinancialYear))
           Using ms As IO.MemoryStream = New IO.MemoryStream()
               ser.WriteObject(ms, Me)
               ms.Position = 0
               Dim obj As Object = ser.ReadObject(ms)
               Return CType(obj, tblFinancialYear)
           End Using
       End Function
   
   #End Region
   
   End Class
End Namespace
