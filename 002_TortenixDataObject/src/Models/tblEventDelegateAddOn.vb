' Holds one record linking a delegate to an add-on with a price and a status, as a self-tracking
' entity that serializes through DataContract. Scalar setters record the old value on the shared
' ChangeTracker and move the object to Modified. Each of the two Guid foreign keys is kept in step
' with its navigation object: setting a parent adds this record to that parent's
' tblEventDelegateAddOns and copies its key, and changing a key to a value the parent does not
' have drops the parent. The IsDeserializing flag, set by the serialization callbacks, suspends
' that fixup while a graph is being rebuilt, and Clone relies on this by round-tripping through
' DataContractSerializer.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes the serializer keep shared references, so an instance reached twice in
''' one graph comes back as one object; the KnownType attributes allow the two parent types to
''' appear in the navigation members.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblEventAddOn))>
<KnownType(GetType(tblEventDelegate))>
Public Class tblEventDelegateAddOn
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property EventDelegateAddOnID As Guid
        Get
            Return _eventDelegateAddOnID
        End Get
        Set(value As Guid)
            ' An equal assignment exits early, so re-setting the same Guid neither raises
            ' PropertyChanged nor marks the object Modified.
            If Not Object.Equals(_eventDelegateAddOnID, value) Then
                ' The key may change only while tracking is off or the record is still Added; on a
                ' tracked record in Modified state, assigning a new Guid throws before the field
                ' is touched.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventDelegateAddOnID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _eventDelegateAddOnID = value
                OnPropertyChanged("EventDelegateAddOnID")
            End If
        End Set
    End Property
    Private _eventDelegateAddOnID As Guid

    <DataMember()>
    Public Property EventDelegate As Guid
        Get
            Return _eventDelegate
        End Get
        Set(value As Guid)
            If Not Object.Equals(_eventDelegate, value) Then
                ' The old Guid is recorded before the field changes, so the tracker keeps the
                ' value from before the edit.
                ChangeTracker.RecordOriginalValue("EventDelegate", _eventDelegate)
                If Not IsDeserializing Then
                    ' Keeps the parent consistent with the key: if tblEventDelegate has
                    ' EventDelegate A and this is set to B, the navigation property becomes
                    ' Nothing, and FixuptblEventDelegate then removes this record from that
                    ' parent's collection. This is skipped while deserializing because the
                    ' navigation members may not be filled yet.
                    If tblEventDelegate IsNot Nothing AndAlso Not Object.Equals(tblEventDelegate.EventDelegate, value) Then
                        tblEventDelegate = Nothing
                    End If
                End If
                _eventDelegate = value
                OnPropertyChanged("EventDelegate")
            End If
        End Set
    End Property
    Private _eventDelegate As Guid

    <DataMember()>
    Public Property EventAddOnID As Guid
        Get
            Return _eventAddOnID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_eventAddOnID, value) Then
                ChangeTracker.RecordOriginalValue("EventAddOnID", _eventAddOnID)
                If Not IsDeserializing Then
                    ' Uses the same rule as EventDelegate: a tblEventAddOn whose EventAddOnID
                    ' differs from the new value is detached.
                    If tblEventAddOn IsNot Nothing AndAlso Not Object.Equals(tblEventAddOn.EventAddOnID, value) Then
                        tblEventAddOn = Nothing
                    End If
                End If
                _eventAddOnID = value
                OnPropertyChanged("EventAddOnID")
            End If
        End Set
    End Property
    Private _eventAddOnID As Guid

    <DataMember()>
    Public Property Price As Decimal
        Get
            Return _price
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_price, value) Then
                ' Plain data fields only record the old value and mark the object Modified through
                ' OnPropertyChanged; they have no parent to reconcile.
                ChangeTracker.RecordOriginalValue("Price", _price)
                _price = value
                OnPropertyChanged("Price")
            End If
        End Set
    End Property
    Private _price As Decimal

    <DataMember()>
    Public Property Status As String
        Get
            Return _status
        End Get
        Set(value As String)
            If Not Object.Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As String

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblEventAddOn As tblEventAddOn
        Get
            Return _tblEventAddOn
        End Get
        Set(value As tblEventAddOn)
            ' The comparison is by reference, so assigning the same parent instance again does
            ' nothing.
            If Not ReferenceEquals(_tblEventAddOn, value) Then
                Dim previousValue As tblEventAddOn = _tblEventAddOn
                ' The field is assigned before the fixup so that FixuptblEventAddOn, and the
                ' EventAddOnID setter it calls, see the new parent; that setter then finds
                ' matching IDs and does not clear the link again.
                _tblEventAddOn = value
                FixuptblEventAddOn(previousValue)
                ' Navigation changes leave the object state untouched; any move to Modified comes
                ' from the foreign-key assignment made inside the fixup.
                OnNavigationPropertyChanged("tblEventAddOn")
            End If
        End Set
    End Property
    Private _tblEventAddOn As tblEventAddOn

    <DataMember()>
    Public Property tblEventDelegate As tblEventDelegate
        Get
            Return _tblEventDelegate
        End Get
        Set(value As tblEventDelegate)
            If Not ReferenceEquals(_tblEventDelegate, value) Then
                Dim previousValue As tblEventDelegate = _tblEventDelegate
                _tblEventDelegate = value
                FixuptblEventDelegate(previousValue)
                OnNavigationPropertyChanged("tblEventDelegate")
            End If
        End Set
    End Property
    Private _tblEventDelegate As tblEventDelegate

#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Any state other than Added or Deleted becomes Modified; an Added record stays Added and
        ' a Deleted one stays Deleted.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The field is excluded from binary serialization, but the ChangeTracker property carries
    ''' DataMember, so DataContract serialization writes the tracker through the property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily on first read, so the getter never returns Nothing,
            ' and the delete handler is attached at the same moment.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooking from the old tracker before replacing it stops a discarded tracker from
            ' clearing this object's links.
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
        ' When the record is marked Deleted, both parent links are cleared, and each fixup removes
        ' the record from its parent's collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Association Fixup"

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
    ''' The serializer calls this before it fills members; while the flag is set, the key setters
    ''' skip the parent check and both fixups return at once.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' After the graph is rebuilt, the flag is cleared and tracking is switched on, so a
        ' received or cloned copy starts out tracked.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblEventAddOn = Nothing
        tblEventDelegate = Nothing
    End Sub

    Private Sub FixuptblEventAddOn(previousValue As tblEventAddOn)
        If IsDeserializing Then
            Return
        End If

        ' The record leaves the previous parent's collection and joins the new one; the Contains
        ' checks keep it from being removed or added twice.
        If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegateAddOns.Contains(Me) Then
            previousValue.tblEventDelegateAddOns.Remove(Me)
        End If

        If tblEventAddOn IsNot Nothing Then
            If Not tblEventAddOn.tblEventDelegateAddOns.Contains(Me) Then
                tblEventAddOn.tblEventDelegateAddOns.Add(Me)
            End If

            ' Copies the parent's key into the foreign key; when it differs, that setter records
            ' the old ID and marks the object Modified.
            EventAddOnID = tblEventAddOn.EventAddOnID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Changing the parent from A to B records A as original; changing back from B to A
            ' finds A stored and removes the entry, so a reverted link leaves nothing recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblEventAddOn") AndAlso (ChangeTracker.OriginalValues("tblEventAddOn") Is tblEventAddOn) Then
                ChangeTracker.OriginalValues.Remove("tblEventAddOn")
            Else
                ChangeTracker.RecordOriginalValue("tblEventAddOn", previousValue)
            End If
            ' A newly attached parent that is not yet tracked has StartTracking called on it, so
            ' tracking spreads through the graph.
            If tblEventAddOn IsNot Nothing AndAlso Not tblEventAddOn.ChangeTracker.ChangeTrackingEnabled Then
                tblEventAddOn.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblEventDelegate(previousValue As tblEventDelegate)
        If IsDeserializing Then
            Return
        End If

        ' These are the same steps as FixuptblEventAddOn, applied to the tblEventDelegate link and
        ' the EventDelegate key.
        If previousValue IsNot Nothing AndAlso previousValue.tblEventDelegateAddOns.Contains(Me) Then
            previousValue.tblEventDelegateAddOns.Remove(Me)
        End If

        If tblEventDelegate IsNot Nothing Then
            If Not tblEventDelegate.tblEventDelegateAddOns.Contains(Me) Then
                tblEventDelegate.tblEventDelegateAddOns.Add(Me)
            End If

            EventDelegate = tblEventDelegate.EventDelegate
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblEventDelegate") AndAlso (ChangeTracker.OriginalValues("tblEventDelegate") Is tblEventDelegate) Then
                ChangeTracker.OriginalValues.Remove("tblEventDelegate")
            Else
                ChangeTracker.RecordOriginalValue("tblEventDelegate", previousValue)
            End If
            If tblEventDelegate IsNot Nothing AndAlso Not tblEventDelegate.ChangeTracker.ChangeTrackingEnabled Then
                tblEventDelegate.StartTracking()
            End If
        End If
    End Sub

#End Region

#Region "Constructors"
    Public Sub New()
        ' Each new record gets a fresh Guid, which differs from the default empty Guid, so the key
        ' setter runs.
        EventDelegateAddOnID = Guid.NewGuid()
    End Sub
#End Region

#Region "Helper properties and methods"

    ''' <summary>
    ''' This auto-property is serialized but sits outside change tracking: setting it records
    ''' nothing and raises no event.
    ''' </summary>
    <DataMember()>
    Public Property AddOnDsc As String

    ''' <summary>
    ''' Reads the backing field directly rather than going through the key property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventDelegateAddOnID
    End Function


    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Event Delegate Add On"
    End Function

    ''' <summary>
    ''' Lists the editable columns, which are the two foreign keys plus Price and Status; the
    ''' primary key and AddOnDsc are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim ReturnList As New List(Of String)
        ReturnList.Add("EventDelegate")

        ReturnList.Add("EventAddOnID")

        ReturnList.Add("Price")

        ReturnList.Add("Status")


        Return ReturnList
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The name match is case-insensitive: "EventAddOnID" lower-cases to "eventaddonid" and
        ' maps to tblEventAddOn, and any unlisted name gives Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "eventaddonid"
                Return GetType(tblEventAddOn)
            Case "eventdelegate"
                Return GetType(tblEventDelegate)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblEventDelegateAddOns"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim ObjectType As Type = Entity.GetType
        ' The Select has only Case Else, so every entity type yields False; this type holds no
        ' child collection to add to.
        Select Case ObjectType.Name
            Case Else
                Return False
        End Select
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim ObjectType As Type = Entity.GetType
        ' As with adding, every entity type yields False here.
        Select Case ObjectType.Name
            Case Else
                Return False
        End Select
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim NewEntity As tblEventDelegateAddOn
        Dim serializer As Runtime.Serialization.DataContractSerializer

        ' Copies the entity by serializing it to memory and reading it back; parent objects held
        ' in the navigation members are written as well, and OnDeserializedMethod leaves the copy
        ' with tracking enabled.
        serializer = New Runtime.Serialization.DataContractSerializer(GetType(tblEventDelegateAddOn))
        Using ms As New System.IO.MemoryStream
            serializer.WriteObject(ms, Me)
            ' Rewinds the stream so ReadObject starts at the beginning of what WriteObject just
            ' wrote.
            ms.Position = 0
            NewEntity = CType(serializer.ReadObject(ms), tblEventDelegateAddOn)
        End Using
        Return NewEntity
    End Function

#End Region

End Class
End Namespace
