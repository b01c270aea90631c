' Models an add-on tied to an event schedule, with a description, price, availability flag and
' count. It is a self-tracking entity with one parent schedule and two child collections. Scalar
' setters record original values and mark the entity Modified. The schedule setter moves the
' entity into the new schedule's tblEventAddOns list and copies that schedule's key. Collection
' change handlers set or clear each child's back-reference and log additions and removals on the
' tracker. Fixup is suspended during deserialization and tracking is switched on afterwards, which
' Clone relies on.
Option Strict Off

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblEventDelegateAddOn))>
<KnownType(GetType(tblOnlineApplicationAddOn))>
<KnownType(GetType(tblEventSchedule))>
Public Class tblEventAddOn
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Information"

    ''' <summary>
    ''' No constructor is defined, so the key keeps its default value until EventAddOnID is
    ''' assigned.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventAddOnID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Event Add On"
    End Function

    ''' <summary>
    ''' EventSchedule here is the foreign-key Guid, not the navigation object. NoPurchased and the
    ''' key are not listed.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("EventSchedule")
        properties.Add("EventAddOnDsc")
        properties.Add("Price")
        properties.Add("Available")
        properties.Add("NoAvailable")
        Return properties
    End Function

    ''' <summary>
    ''' Only "eventschedule", in any letter case, maps to a parent type. Every other name yields
    ''' Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "eventschedule"
                Return GetType(tblEventSchedule)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblEventAddOns"
    End Function

    ''' <summary>
    ''' Dispatches on the exact runtime type, so a subclass of either child type falls through to
    ''' False. The add goes through the collection, whose hooked CollectionChanged handler links the
    ''' child back to this add-on.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblEventDelegateAddOn) Then
            tblEventDelegateAddOns.Add(CType(Entity, tblEventDelegateAddOn))
            Return True
        ElseIf entityType = GetType(tblOnlineApplicationAddOn) Then
            tblOnlineApplicationAddOns.Add(CType(Entity, tblOnlineApplicationAddOn))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True for a matching type whether or not the child was in the collection, because the
    ''' result of Remove is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblEventDelegateAddOn) Then
            tblEventDelegateAddOns.Remove(CType(Entity, tblEventDelegateAddOn))
            Return True
        ElseIf entityType = GetType(tblOnlineApplicationAddOn) Then
            tblOnlineApplicationAddOns.Remove(CType(Entity, tblOnlineApplicationAddOn))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Makes a deep copy through DataContractSerializer. Both child collections and the schedule
    ''' are data members and travel with it, and reference preservation turns an object reached
    ''' twice in the graph into a single copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblEventAddOn))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblEventAddOn)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' Auto-property outside change tracking. Setting it records no original value, leaves the
    ''' state alone and raises no notification.
    ''' </summary>
    <DataMember()>
    Public Property NoPurchased As Int32

    <DataMember()>
    Public Property EventAddOnID As Guid
        Get
            Return _eventAddOnID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_eventAddOnID, value) Then
                ' A tracked entity may change its key only while Added. Otherwise the setter
                ' throws before the field is touched.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventAddOnID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _eventAddOnID = value
                OnPropertyChanged("EventAddOnID")
            End If
        End Set
    End Property
    Private _eventAddOnID As Guid

    <DataMember()>
    Public Property EventSchedule As Guid
        Get
            Return _eventSchedule
        End Get
        Set(value As Guid)
            If Not Object.Equals(_eventSchedule, value) Then
                ' Records the old foreign key, then drops a loaded schedule whose EventSchedule
                ' differs from the new value. Clearing it goes through the tblEventSchedule
                ' setter, which removes this add-on from that schedule's list. The check is
                ' skipped while deserializing.
                ChangeTracker.RecordOriginalValue("EventSchedule", _eventSchedule)
                If Not IsDeserializing AndAlso tblEventSchedule IsNot Nothing AndAlso Not Object.Equals(tblEventSchedule.EventSchedule, value) Then
                    tblEventSchedule = Nothing
                End If
                _eventSchedule = value
                OnPropertyChanged("EventSchedule")
            End If
        End Set
    End Property
    Private _eventSchedule As Guid

    <DataMember()>
    Public Property EventAddOnDsc As String
        Get
            Return _eventAddOnDsc
        End Get
        Set(value As String)
            ' Object.Equals compares string contents, so reassigning an equal description is
            ' ignored, and Nothing replaced by Nothing also counts as no change.
            If Not Object.Equals(_eventAddOnDsc, value) Then
                ChangeTracker.RecordOriginalValue("EventAddOnDsc", _eventAddOnDsc)
                _eventAddOnDsc = value
                OnPropertyChanged("EventAddOnDsc")
            End If
        End Set
    End Property
    Private _eventAddOnDsc As String

    <DataMember()>
    Public Property Price As Decimal
        Get
            Return _price
        End Get
        Set(value As Decimal)
            ' Price, Available and NoAvailable share one pattern: record the old value, store the
            ' new one, then mark Modified and notify.
            If Not Object.Equals(_price, value) Then
                ChangeTracker.RecordOriginalValue("Price", _price)
                _price = value
                OnPropertyChanged("Price")
            End If
        End Set
    End Property
    Private _price As Decimal

    <DataMember()>
    Public Property Available As Boolean
        Get
            Return _available
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_available, value) Then
                ChangeTracker.RecordOriginalValue("Available", _available)
                _available = value
                OnPropertyChanged("Available")
            End If
        End Set
    End Property
    Private _available As Boolean

    <DataMember()>
    Public Property NoAvailable As Int32
        Get
            Return _noAvailable
        End Get
        Set(value As Int32)
            If Not Object.Equals(_noAvailable, value) Then
                ChangeTracker.RecordOriginalValue("NoAvailable", _noAvailable)
                _noAvailable = value
                OnPropertyChanged("NoAvailable")
            End If
        End Set
    End Property
    Private _noAvailable As Int32

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblEventDelegateAddOns As TrackableCollection(Of tblEventDelegateAddOn)
        Get
            ' The collection is created on first read and the fixup handler is hooked at once, so
            ' callers never receive Nothing and every change to it reaches the handler.
            If _tblEventDelegateAddOns Is Nothing Then
                _tblEventDelegateAddOns = New TrackableCollection(Of tblEventDelegateAddOn)()
                AddHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf FixuptblEventDelegateAddOns
            End If
            Return _tblEventDelegateAddOns
        End Get
        Set(value As TrackableCollection(Of tblEventDelegateAddOn))
            If Not ReferenceEquals(_tblEventDelegateAddOns, value) Then
                ' Replacing the whole collection is allowed only while tracking is off. Additions
                ' and removals are recorded per item by the handler, and a swap would bypass that.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves from the old collection to the new one, so the old collection
                ' stops driving fixup for this entity.
                If _tblEventDelegateAddOns IsNot Nothing Then
                    RemoveHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf FixuptblEventDelegateAddOns
                End If
                _tblEventDelegateAddOns = value
                If _tblEventDelegateAddOns IsNot Nothing Then
                    AddHandler _tblEventDelegateAddOns.CollectionChanged, AddressOf FixuptblEventDelegateAddOns
                End If
                OnNavigationPropertyChanged("tblEventDelegateAddOns")
            End If
        End Set
    End Property
    Private _tblEventDelegateAddOns As TrackableCollection(Of tblEventDelegateAddOn)

    ''' <summary>
    ''' Uses the same lazy creation and swap rules as tblEventDelegateAddOns, wired to
    ''' FixuptblOnlineApplicationAddOns.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineApplicationAddOns As TrackableCollection(Of tblOnlineApplicationAddOn)
        Get
            If _tblOnlineApplicationAddOns Is Nothing Then
                _tblOnlineApplicationAddOns = New TrackableCollection(Of tblOnlineApplicationAddOn)()
                AddHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
            End If
            Return _tblOnlineApplicationAddOns
        End Get
        Set(value As TrackableCollection(Of tblOnlineApplicationAddOn))
            If Not ReferenceEquals(_tblOnlineApplicationAddOns, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineApplicationAddOns IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
                End If
                _tblOnlineApplicationAddOns = value
                If _tblOnlineApplicationAddOns IsNot Nothing Then
                    AddHandler _tblOnlineApplicationAddOns.CollectionChanged, AddressOf FixuptblOnlineApplicationAddOns
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationAddOns")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationAddOns As TrackableCollection(Of tblOnlineApplicationAddOn)

    <DataMember()>
    Public Property tblEventSchedule As tblEventSchedule
        Get
            Return _tblEventSchedule
        End Get
        Set(value As tblEventSchedule)
            ' Assigning the same instance is ignored. Otherwise fixup sees the new schedule
            ' through the property and the old one in previousValue.
            If Not ReferenceEquals(_tblEventSchedule, value) Then
                Dim previousValue = _tblEventSchedule
                _tblEventSchedule = value
                FixuptblEventSchedule(previousValue)
                OnNavigationPropertyChanged("tblEventSchedule")
            End If
        End Set
    End Property
    Private _tblEventSchedule As tblEventSchedule

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Scalar edits mark an Unchanged or Modified entity as Modified and keep Added and Deleted as
    ''' they are. Collection and schedule changes only notify, through OnNavigationPropertyChanged.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' The tracker is created lazily. The setter moves the state-change subscription, so whichever
    ''' tracker is attached triggers ClearNavigationProperties on delete.
    ''' </summary>
    <DataMember()>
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
    ''' Before the entity becomes Deleted, it is cut loose from its schedule and its children.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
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

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Fixup handlers and the foreign-key link check stand down while the serializer restores
        ' fields, collections and links piecemeal.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after the whole object is read, so a deserialized or cloned
        ' add-on records changes from its next edit.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Empties both child collections, then clears the schedule link. The schedule setter's
        ' fixup removes this add-on from the schedule's tblEventAddOns.
        tblEventDelegateAddOns.Clear()
        tblOnlineApplicationAddOns.Clear()
        tblEventSchedule = Nothing
    End Sub

    ''' <summary>
    ''' The order matters: leave the old schedule's list, join the new one without duplicating, copy
    ''' its key into EventSchedule, then update the original-value record and start tracking the new
    ''' schedule if needed.
    ''' </summary>
    Private Sub FixuptblEventSchedule(previousValue As tblEventSchedule)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblEventAddOns.Contains(Me) Then
            previousValue.tblEventAddOns.Remove(Me)
        End If

        If tblEventSchedule IsNot Nothing Then
            If Not tblEventSchedule.tblEventAddOns.Contains(Me) Then
                tblEventSchedule.tblEventAddOns.Add(Me)
            End If
            ' Because the keys now match, the EventSchedule setter keeps the link instead of
            ' clearing it.
            EventSchedule = tblEventSchedule.EventSchedule
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Returning to the original schedule removes the recorded entry. For example, moving
            ' from schedule S1 to S2 records S1; setting S1 again finds S1 recorded and deletes
            ' the entry instead of recording S2.
            If ChangeTracker.OriginalValues.ContainsKey("tblEventSchedule") AndAlso ChangeTracker.OriginalValues("tblEventSchedule") Is tblEventSchedule Then
                ChangeTracker.OriginalValues.Remove("tblEventSchedule")
            Else
                ChangeTracker.RecordOriginalValue("tblEventSchedule", previousValue)
            End If
            If tblEventSchedule IsNot Nothing AndAlso Not tblEventSchedule.ChangeTracker.ChangeTrackingEnabled Then
                tblEventSchedule.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps each child's back-reference in step with this collection and logs the change on this
    ''' entity's tracker. Nothing runs while deserializing, when both sides are restored from the
    ''' stream.
    ''' </summary>
    Private Sub FixuptblEventDelegateAddOns(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventDelegateAddOn In e.NewItems
                ' Every added child is pointed at this add-on, even if it was linked to another
                ' one before.
                item.tblEventAddOn = Me
                ' Changes are recorded only when this entity is tracking. A child that is not yet
                ' tracking is started first, so its own later edits are captured too.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegateAddOns", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventDelegateAddOn In e.OldItems
                ' The back-reference is cleared only if it still points here, so a child already
                ' moved to another add-on keeps its new parent.
                If ReferenceEquals(item.tblEventAddOn, Me) Then
                    item.tblEventAddOn = Nothing
                End If
                ' The removal is logged even when the child had already been re-parented, because
                ' it did leave this collection.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegateAddOns", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same steps as FixuptblEventDelegateAddOns to online-application add-ons,
    ''' recorded under "tblOnlineApplicationAddOns".
    ''' </summary>
    Private Sub FixuptblOnlineApplicationAddOns(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineApplicationAddOn In e.NewItems
                item.tblEventAddOn = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationAddOns", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationAddOn In e.OldItems
                If ReferenceEquals(item.tblEventAddOn, Me) Then
                    item.tblEventAddOn = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationAddOns", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class

End Namespace
