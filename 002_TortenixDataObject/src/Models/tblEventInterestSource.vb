' Holds an event interest source as a serializable self-tracking entity: a Guid key, an archive
' flag, a description and two child collections, event delegates and online application lines.
' Primitive setters pass the old value to ObjectChangeTracker and mark the object Modified, while
' the key is locked once tracking is on unless the object is Added. Each child collection has its
' own fixup handler. The handler sets the child's tblEventInterestSource back reference and, when
' this object is tracked, starts tracking the child and records the change under the collection's
' name. Deserialization pauses both handlers and enables tracking at the end, which Clone relies
' on.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

<Serializable(), DataContract(IsReference:=True)>
<KnownType(GetType(tblEventDelegate))>
<KnownType(GetType(tblOnlineApplicationLine))>
Public Class tblEventInterestSource
    Implements IRecordCard
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"
    ''' <summary>
    ''' Backing field for the key; EntityKey returns it without going through the property.
    ''' </summary>
    Private _eventInterestSource As Guid
    Private _archive As Boolean
    Private _eventInterestSourceDsc As String

    <DataMember>
    Public Property EventInterestSource As Guid
        Get
            Return _eventInterestSource
        End Get
        Set(value As Guid)
            ' An equal Guid skips everything, including the key guard, so re-assigning the current
            ' key never throws.
            If Not Object.Equals(_eventInterestSource, value) Then
                ' The guard applies only while tracking is enabled; in the Added state a new
                ' object may still change its key. No original value is recorded for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'EventInterestSource' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                _eventInterestSource = value
                OnPropertyChanged("EventInterestSource")
            End If
        End Set
    End Property

    <DataMember>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' Boxing both Booleans for Object.Equals still compares by value, so only a real flip
            ' records the old value and raises PropertyChanged.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    <DataMember>
    Public Property EventInterestSourceDsc As String
        Get
            Return _eventInterestSourceDsc
        End Get
        Set(value As String)
            ' The old description goes to the tracker before the new one is stored, so the tracker
            ' sees the value as it was before this change.
            If Not Object.Equals(_eventInterestSourceDsc, value) Then
                ChangeTracker.RecordOriginalValue("EventInterestSourceDsc", _eventInterestSourceDsc)
                _eventInterestSourceDsc = value
                OnPropertyChanged("EventInterestSourceDsc")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    <DataMember>
    Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
        Get
            ' Lazy creation with the handler attached means an item added to the collection
            ' returned here is always fixed up.
            If _tblEventDelegates Is Nothing Then
                _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)()
                AddHandler _tblEventDelegates.CollectionChanged, AddressOf Me.FixuptblEventDelegates
            End If
            Return _tblEventDelegates
        End Get
        Set(value As TrackableCollection(Of tblEventDelegate))
            ' Reference comparison: assigning the same instance does nothing, and a different
            ' instance throws while tracking is on.
            If Not Object.ReferenceEquals(_tblEventDelegates, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Detach from the outgoing collection before attaching to the incoming one so only
                ' the current collection drives FixuptblEventDelegates.
                If _tblEventDelegates IsNot Nothing Then
                    RemoveHandler _tblEventDelegates.CollectionChanged, AddressOf Me.FixuptblEventDelegates
                End If
                _tblEventDelegates = value
                If _tblEventDelegates IsNot Nothing Then
                    AddHandler _tblEventDelegates.CollectionChanged, AddressOf Me.FixuptblEventDelegates
                End If
                ' Only raises PropertyChanged; the object's state is not changed by swapping a
                ' collection.
                OnNavigationPropertyChanged("tblEventDelegates")
            End If
        End Set
    End Property
    Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)

    <DataMember>
    Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
        Get
            ' Same lazy pattern as tblEventDelegates, but wired to the online application line
            ' fixup.
            If _tblOnlineApplicationLines Is Nothing Then
                _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf Me.FixuptblOnlineApplicationLines
            End If
            Return _tblOnlineApplicationLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineApplicationLine))
            ' Replacement is only possible before tracking starts; passing Nothing empties the
            ' field and the next read builds a new empty collection.
            If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblOnlineApplicationLines IsNot Nothing Then
                    RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf Me.FixuptblOnlineApplicationLines
                End If
                _tblOnlineApplicationLines = value
                If _tblOnlineApplicationLines IsNot Nothing Then
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf Me.FixuptblOnlineApplicationLines
                End If
                OnNavigationPropertyChanged("tblOnlineApplicationLines")
            End If
        End Set
    End Property
    Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' An Added object stays Added and a Deleted one stays Deleted; Unchanged and Modified both
        ' end up Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used for collection swaps, which raise the event but never mark the object Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Built and subscribed on first use, so the constructor's setters already have a
            ' tracker to write to.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()

                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unsubscribes from the previous tracker first, so only the current tracker's state
            ' changes reach HandleObjectStateChanging.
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
    ''' Ignored by DataContractSerializer; the tracker travels through the DataMember property
    ''' above.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Entering Deleted empties both child collections; other state changes are ignored.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Entity State Code"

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
        ' Set before any member is read from the stream, so both fixup handlers stay silent while
        ' the collections are filled.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Cleared first and then tracking is enabled, so changes made after deserialization are
        ' fixed up and recorded.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Delegates are cleared before application lines; each Clear goes through the collection's
        ' own change notification.
        tblEventDelegates.Clear()
        tblOnlineApplicationLines.Clear()
    End Sub
#End Region

#Region "Navigation Fixup"

    Private Sub FixuptblEventDelegates(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.NewItems
                ' The delegate is re-parented to this source even when tracking is off.
                item.tblEventInterestSource = Me
                ' Children added to a tracked source are brought into tracking if they were not
                ' already, and the addition is recorded under "tblEventDelegates".
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.OldItems
                ' A delegate that already points at a different source is left alone; only a
                ' reference to this object is cleared.
                If ReferenceEquals(item.tblEventInterestSource, Me) Then
                    item.tblEventInterestSource = Nothing
                End If
                ' The removal is recorded whether or not the back reference was cleared.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblOnlineApplicationLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            ' Same rule as for delegates: set the back reference first, then track and record only
            ' if this source is tracked.
            For Each item As tblOnlineApplicationLine In e.NewItems
                item.tblEventInterestSource = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineApplicationLine In e.OldItems
                ' Only this source's own link is undone, so moving a line from one source to
                ' another keeps the new link.
                If ReferenceEquals(item.tblEventInterestSource, Me) Then
                    item.tblEventInterestSource = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                End If
            Next
        End If
    End Sub

#End Region

    Public Sub New()
        ' The setters run here: the key gets a fresh Guid and the description starts as an empty
        ' string instead of Nothing.
        EventInterestSource = Guid.NewGuid
        EventInterestSourceDsc = ""
    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return EventInterestSourceDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return EventInterestSource
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' The key property's name, paired with RecordCardID.
            Return "EventInterestSource"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        ' Goes through the Archive property, so the change is recorded and the object marked
        ' Modified like any direct edit.
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _eventInterestSource
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' A fixed display label for this record type, independent of the instance.
        Return "Event Interest Source"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' Archive and description are the only bound properties; the key is not listed.
        Dim Properties As New List(Of String)
        Properties.Add("Archive")
        Properties.Add("EventInterestSourceDsc")

        Return Properties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' No foreign key is mapped, so every name yields Nothing; ToLower throws if the argument
        ' is Nothing.
        Dim fkn As String = ForeignKeyPropertyName.ToLower
        Select Case fkn
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim ObjectType As Type = Entity.GetType
        ' The runtime type must equal one of the two child types exactly; anything else, including
        ' a subclass, returns False without touching either collection.
        Select Case ObjectType
            Case GetType(tblEventDelegate)
                ' Entity is converted to tblEventDelegate at the call; the add triggers
                ' FixuptblEventDelegates.
                tblEventDelegates.Add(Entity)
                Return True
            Case GetType(tblOnlineApplicationLine)
                tblOnlineApplicationLines.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim ObjectType As Type = Entity.GetType
        ' Returns True on a type match whatever Remove reports, so True does not prove the item
        ' was present.
        Select Case ObjectType
            Case GetType(tblEventDelegate)
                tblEventDelegates.Remove(Entity)
                Return True
            Case GetType(tblOnlineApplicationLine)
                tblOnlineApplicationLines.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The copy is a full graph: both child collections and the tracker are DataMembers,
        ' KnownType lists the child types for the serializer, and IsReference keeps repeated
        ' references as one object.
        Dim serializer As New DataContractSerializer(GetType(tblEventInterestSource))

        Using ms As New IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' The stream must be rewound before reading, or ReadObject would find nothing to read.
            ms.Position = 0

            Return CType(serializer.ReadObject(ms), tblEventInterestSource)

        End Using
    End Function
End Class
End Namespace
