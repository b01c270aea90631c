' Defines a serializable, change-tracked entity for a grade record that has a key, a description,
' an archive flag and a collection of inspections. Each scalar setter compares the old and new
' value, records the original value with the ChangeTracker, stores the value and then calls
' OnPropertyChanged, which marks the object Modified and raises PropertyChanged. The inspections
' collection is created when first read and is hooked to FixuptblOfstedInspections, which keeps
' each inspection's back-reference to this grade and logs additions and removals while tracking is
' on. The serialization callbacks switch that fixup off during deserialization and turn tracking
' on once it ends. Clone and the record-card members build on the same properties.
Imports System
Imports Tortenix.Manager.DataObject.Interfaces
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
    ''' <summary>
    ''' IsReference:=True makes the serializer keep object identity, so the two-way link between a
    ''' grade and its inspections serializes without looping forever.
    ''' </summary>
    <DataContract(IsReference:=True)> <Serializable()> _
    <KnownType(GetType(tblOfstedInspection))> _
    Public Class tblOfstedGrade
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        Private _ofstedGradeID As Guid
        <DataMember()> _
        Public Property OfstedGradeID() As Guid
            Get
                Return _ofstedGradeID
            End Get
            Set
                ' The key may change only while tracking is off or the object is still Added;
                ' otherwise the setter throws before any state changes.
                If Not Object.Equals(_ofstedGradeID, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'OfstedGradeID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _ofstedGradeID = value
                    OnPropertyChanged("OfstedGradeID")
                End If
            End Set
        End Property

        Private _ofstedGradeDsc As String
        <DataMember()> _
        Public Property OfstedGradeDsc() As String
            Get
                Return _ofstedGradeDsc
            End Get
            Set
                ' An equal value returns early, so assigning the same description twice records
                ' nothing and leaves the state as it was.
                If Not Object.Equals(_ofstedGradeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("OfstedGradeDsc", _ofstedGradeDsc)
                    _ofstedGradeDsc = value
                    OnPropertyChanged("OfstedGradeDsc")
                End If
            End Set
        End Property

        Private _archive As Boolean
        <DataMember()> _
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _tblOfstedInspections As TrackableCollection(Of tblOfstedInspection)
        <DataMember()> _
        Public Property tblOfstedInspections() As TrackableCollection(Of tblOfstedInspection)
            Get
                ' The collection is created on first read so callers never see Nothing, and the
                ' fixup handler is attached at the same moment so no change goes unseen.
                If _tblOfstedInspections Is Nothing Then
                    _tblOfstedInspections = New TrackableCollection(Of tblOfstedInspection)()
                    AddHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                End If
                Return _tblOfstedInspections
            End Get
            Set
                ' Replacing the whole collection is refused while tracking is enabled, because
                ' recorded additions and removals would no longer match it.
                If Not Object.ReferenceEquals(_tblOfstedInspections, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is moved from the old collection to the new one, so only the
                    ' current collection updates back-references.
                    If _tblOfstedInspections IsNot Nothing Then
                        RemoveHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                    End If
                    _tblOfstedInspections = value
                    If _tblOfstedInspections IsNot Nothing Then
                        AddHandler _tblOfstedInspections.CollectionChanged, AddressOf FixuptblOfstedInspections
                    End If
                    OnNavigationPropertyChanged("tblOfstedInspections")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both assignments go through the property setters, so they run the same original-value
        ''' recording and change notification as any later edit.
        ''' </summary>
        Public Sub New()
            OfstedGradeID = System.Guid.NewGuid()
            OfstedGradeDsc = ""
        End Sub

        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return OfstedGradeDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return OfstedGradeID
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "OfstedGradeID"
            End Get
        End Property

        ''' <summary>
        ''' The record-card members expose the key, the description and the archive flag under the
        ''' generic names that the IRecordCard interface uses.
        ''' </summary>
        Public Sub SetArchive(ByVal Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Deleting goes through MarkAsDeleted, which works through the change tracker, so the
        ''' tracker's state-changing event reaches HandleObjectStateChanging.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' EntityKey reads the backing field directly, so it returns the key without touching the
        ''' change tracker.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _ofstedGradeID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Ofsted Grade"
        End Function

        ''' <summary>
        ''' Only the description and the archive flag are listed as bound properties; the key and
        ''' the navigation collection are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim l As New List(Of String)
            l.Add("OfstedGradeDsc")
            l.Add("Archive")
            Return l
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The Select has no cases, so any foreign-key name gives Nothing.
            Select Case ForeignKeyPropertyName.ToLower()
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t As Type = Entity.GetType()
            ' The test is on the exact runtime type, so an object whose type only derives from
            ' tblOfstedInspection is not added and the method returns False.
            If (t Is GetType(tblOfstedInspection)) Then
                Me.tblOfstedInspections.Add(DirectCast(Entity, tblOfstedInspection))
                Return True
            End If
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t As Type = Entity.GetType()
            If (t Is GetType(tblOfstedInspection)) Then
                Me.tblOfstedInspections.Remove(DirectCast(Entity, tblOfstedInspection))
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Cloning is a serialize-and-read round trip, so the copy also carries the change tracker
        ''' and the inspections, and OnDeserializedMethod turns tracking on in the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Create a new serializer for this type
            Dim s As New DataContractSerializer(GetType(tblOfstedGrade))
            Using stream As New System.IO.MemoryStream()
                ' Serialize the current object to a temporary stream
                s.WriteObject(stream, Me)

                ' Reset the stream so objects can be read back out of it
                stream.Position = 0

                ' Read a new object out of the stream, cast to the current type
                Return DirectCast(s.ReadObject(stream), tblOfstedGrade)
            End Using
        End Function

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' An Unchanged or Modified object becomes Modified, while Added and Deleted are kept,
            ' so a new or deleted row is not turned into an update.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes raise the event but do not alter the object state; the collection
        ''' fixup records them separately.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Gets and sets the change tracker for this object.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is also created when first read, and the state-change handler is
                ' attached to each tracker that this property sets up or is given.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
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
        ''' NonSerialized affects only binary serialization; DataContract serialization goes through
        ''' the ChangeTracker property, which carries DataMember.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' When the object moves to Deleted its inspections are cleared, and each removal
            ' passes through the collection fixup.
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
        ''' While this flag is set, the fixup handler ignores collection changes, because the
        ''' serializer rebuilds both ends of each link itself.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False

            ' Tracking is turned on only after the whole object graph has been read, so building
            ' the graph is not logged as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblOfstedInspections.Clear()
        End Sub

        Private Sub FixuptblOfstedInspections(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                ' Each added inspection is pointed back at this grade. If this grade is tracked,
                ' the inspection starts tracking too before the addition is recorded.
                For Each item As tblOfstedInspection In e.NewItems
                    item.tblOfstedGrade = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOfstedInspections", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOfstedInspection In e.OldItems
                    ' The back-reference is cleared only if it still points here, so an inspection
                    ' already moved to another grade keeps its new parent.
                    If ReferenceEquals(item.tblOfstedGrade, Me) Then
                        item.tblOfstedGrade = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOfstedInspections", item)
                    End If
                Next
            End If
        End Sub

    End Class
End Namespace
