' Represents a disclosure document type with a Guid key, a description, a name, an image and an
' archive flag, and tracks its own edits through an ObjectChangeTracker. Each setter compares the
' old and new values, records the old one, and calls OnPropertyChanged, which marks a tracked
' object Modified and raises PropertyChanged. A CollectionChanged handler keeps the
' tblGovDisclosureDocs collection in step with each child document's back-reference. A move to the
' Deleted state empties that collection. Deserialization suppresses this fixup and switches
' tracking on when it finishes, and Clone relies on that to return a tracked copy.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the DataContractSerializer keep object identity, so the cycle
    ''' between this type and its child documents is written once and does not recurse. KnownType
    ''' lets tblGovDisclosureDoc instances appear in the serialized graph.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblGovDisclosureDoc))>
    <Serializable()>
    Public Class tblGovDisclosureDocType
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property GovDisclosureDocType() As Guid
            Get
                Return _govDisclosureDocType
            End Get
            Set(ByVal value As Guid)
                ' The key can change freely while the object is untracked. Once tracking is on,
                ' only an Added object may change it, and any other state throws, so a stored
                ' record keeps its identity.
                If _govDisclosureDocType <> value Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'GovDisclosureDocType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _govDisclosureDocType = value
                    ' A key change goes through OnPropertyChanged but, unlike the other
                    ' properties, records no original value.
                    OnPropertyChanged("GovDisclosureDocType")
                End If
            End Set
        End Property
        Private _govDisclosureDocType As Guid
        <DataMember()>
        Public Property GovDisclosureDocTypeDsc() As String
            Get
                Return _govDisclosureDocTypeDsc
            End Get
            Set(ByVal value As String)
                ' Object.Equals accepts Nothing on either side, so assigning the value already
                ' held is a no-op and records nothing.
                If Not Object.Equals(_govDisclosureDocTypeDsc, value) Then
                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' can report what the field held before the edit.
                    Me.ChangeTracker.RecordOriginalValue("GovDisclosureDocTypeDsc", _govDisclosureDocTypeDsc)
                    _govDisclosureDocTypeDsc = value
                    Me.OnPropertyChanged("GovDisclosureDocTypeDsc")
                End If
            End Set
        End Property
        Private _govDisclosureDocTypeDsc As String

        ''' <summary>
        ''' The IRecordCard members let generic record-card code show and key this row through the
        ''' description, the Guid key, and the column name "GovDisclosureDocType", which must stay
        ''' equal to the key property's name.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.GovDisclosureDocTypeDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.GovDisclosureDocType
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "GovDisclosureDocType"
            End Get
        End Property

        ''' <summary>
        ''' SetArchive goes through the Archive setter, so archiving is recorded as a tracked change
        ''' and raises PropertyChanged like any edit.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Delete removes nothing itself; it defers to MarkAsDeleted.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        <DataMember()>
        Public Property GovDisclosureDocTypeName() As String
            Get
                Return _govDisclosureDocTypeName
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_govDisclosureDocTypeName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GovDisclosureDocTypeName", _govDisclosureDocTypeName)
                    _govDisclosureDocTypeName = value
                    Me.OnPropertyChanged("GovDisclosureDocTypeName")
                End If
            End Set
        End Property
        Private _govDisclosureDocTypeName As String
        <DataMember()>
        Public Property GovDocumentTypeImage() As Byte()
            Get
                Return _govDocumentTypeImage
            End Get
            Set(ByVal value As Byte())
                ' Byte arrays are compared by reference. Assigning a new array with identical
                ' bytes still counts as a change, while editing bytes inside the current array is
                ' not detected.
                If _govDocumentTypeImage IsNot value Then
                    Me.ChangeTracker.RecordOriginalValue("GovDocumentTypeImage", _govDocumentTypeImage)
                    _govDocumentTypeImage = value
                    Me.OnPropertyChanged("GovDocumentTypeImage")
                End If
            End Set
        End Property
        Private _govDocumentTypeImage As Byte()
        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Archive", CType(_archive, Boolean?))
                    _archive = value
                    Me.OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _govDisclosureDocType
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Gov Disclosure Doc Type"
        End Function

        ''' <summary>
        ''' These are the names bound for editing; the key and the image are not among them.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim Result As New List(Of String)

            Result.Add("GovDisclosureDocTypeDsc")
            Result.Add("GovDisclosureDocTypeName")
            Result.Add("Archive")

            Return Result
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
            End Select
            Return Nothing
        End Function

        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The dispatch matches the exact runtime Type, so only a tblGovDisclosureDoc itself is
        ''' added. Adding fires FixuptblGovDisclosureDocs, which sets the document's back-reference
        ''' to this object.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim t As Type = Entity.GetType
            Select Case t
                Case GetType(tblGovDisclosureDoc)
                    tblGovDisclosureDocs.Add(DirectCast(Entity, tblGovDisclosureDoc))
                    Return True
            End Select
            Return False
        End Function

        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim t As Type = Entity.GetType
            Select Case t
                Case GetType(tblGovDisclosureDoc)
                    tblGovDisclosureDocs.Remove(DirectCast(Entity, tblGovDisclosureDoc))
                    Return True
            End Select
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Cloning is a serialize-then-deserialize round trip, so the copy includes every data
            ' member reachable from here, including the child documents and the change tracker.
            ' OnDeserializedMethod switches tracking on in the copy.
            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblGovDisclosureDocType))
            Using ms As New MemoryStream()
                dcs.WriteObject(ms, Me)
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblGovDisclosureDocType)
            End Using
        End Function

#End Region

#Region "Navigation Properties"
        <DataMember()>
        Public Property tblGovDisclosureDocs() As TrackableCollection(Of tblGovDisclosureDoc)
            Get
                ' The collection is created on first read, and its handler is attached at once, so
                ' even the first Add passes through the fixup.
                If _tblGovDisclosureDocs Is Nothing Then
                    _tblGovDisclosureDocs = New TrackableCollection(Of tblGovDisclosureDoc)
                    AddHandler _tblGovDisclosureDocs.CollectionChanged, AddressOf FixuptblGovDisclosureDocs
                End If
                Return _tblGovDisclosureDocs
            End Get
            Set(ByVal value As TrackableCollection(Of tblGovDisclosureDoc))
                If Not ReferenceEquals(_tblGovDisclosureDocs, value) Then
                    ' Swapping the whole collection while tracking is on would bypass the per-item
                    ' addition and removal records, so it throws instead.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is detached from the old collection so that collection no longer
                    ' fixes up documents against this parent.
                    If _tblGovDisclosureDocs IsNot Nothing Then
                        RemoveHandler _tblGovDisclosureDocs.CollectionChanged, AddressOf FixuptblGovDisclosureDocs
                    End If
                    _tblGovDisclosureDocs = value
                    If _tblGovDisclosureDocs IsNot Nothing Then
                        AddHandler _tblGovDisclosureDocs.CollectionChanged, AddressOf FixuptblGovDisclosureDocs
                    End If
                    Me.OnNavigationPropertyChanged("tblGovDisclosureDocs")
                End If
            End Set
        End Property
        Private _tblGovDisclosureDocs As TrackableCollection(Of tblGovDisclosureDoc)

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are kept, so a new record still reads as an insert and a deleted
            ' one as a delete; any other state becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only raise PropertyChanged and leave the object state alone; the
        ''' fixup methods record the relationship changes instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' As a DataMember, the tracker travels with the object under DataContractSerializer. The
        ''' NonSerialized backing field is excluded from plain [Serializable] serialization.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily with the Deleted-state handler already attached.
                ' The setter moves that handler from the old tracker to the new one so only the
                ' current tracker can clear navigation properties.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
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

#End Region

#Region "ChangeTrackingMethods"

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On a move to Deleted, the child documents are cleared from the collection, and the
            ' fixup then sets each one's back-reference to Nothing.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' While the serializer fills both sides of each relationship itself, this flag stops the
        ''' fixup from duplicating links or recording them as changes.
        ''' </summary>
        <OnDeserializing()>
        Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on after deserialization, so a received or cloned object
            ' records edits from the start.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblGovDisclosureDocs.Clear()
        End Sub

        Private Sub FixuptblGovDisclosureDocs(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                ' Each added document is pointed back at this type. If this object is tracked, an
                ' untracked document has tracking started and the addition is recorded under the
                ' collection name.
                For Each item As tblGovDisclosureDoc In e.NewItems
                    item.tblGovDisclosureDocType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGovDisclosureDocs", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblGovDisclosureDoc In e.OldItems
                    ' The back-reference is cleared only if it still points here; a document
                    ' already moved to another type keeps its new parent.
                    If ReferenceEquals(item.tblGovDisclosureDocType, Me) Then
                        item.tblGovDisclosureDocType = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        ' A removal is recorded only while this object is tracked, mirroring how
                        ' additions are recorded.
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGovDisclosureDocs", item)
                    End If
                Next
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Each new instance gets a fresh Guid key. The description and name start as empty strings
        ''' rather than Nothing, and Archive keeps its default False.
        ''' </summary>
        Public Sub New()
            GovDisclosureDocType = Guid.NewGuid
            GovDisclosureDocTypeDsc = ""
            GovDisclosureDocTypeName = ""
            GovDocumentTypeImage = Nothing
        End Sub

    End Class

End Namespace
