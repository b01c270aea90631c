' Holds a document as a self-tracking entity with a Guid key, name, variation, short type code,
' creation time and path, plus child collections of tblDocumentVersion and tblEventRelatedDocument
' objects. Scalar setters record the old value and raise PropertyChanged, which marks an Unchanged
' object Modified. Each collection is a TrackableCollection whose CollectionChanged event runs a
' fixup handler. The handler points added children at this document, clears the link on removed
' ones and records the addition or removal with the tracker. Serializer callbacks suspend those
' fixups during deserialization and turn tracking on at the end, and Clone relies on them by
' copying through a DataContractSerializer round trip.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Data.Objects.ObjectContext
Imports System.Data.Objects.DataClasses


Imports Tortenix.DataObject.Managers
Imports System.Runtime.Serialization

Namespace Models

    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblDocumentVersion))> _
    <KnownType(GetType(tblEventRelatedDocument))> _
    Public Class tblDocument
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Values go through the setters. DocumentType 0 matches the Short field's default and
        ''' records nothing, while each empty string and the current local time differ from the
        ''' initial field values and are recorded. The key setter runs first, and its read of
        ''' ChangeTracker creates the tracker.
        ''' </summary>
        Public Sub New()
            Me.DocumentID = Guid.NewGuid
            Me.DocumentName = ""
            Me.DocumentType = 0
            Me.DocumentVariation = ""
            Me.DateCreated = Date.Now
            Me.Path = ""
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._documentID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Document"
        End Function

        ''' <summary>
        ''' Returns a new list on each call naming the five scalar columns; DocumentID and both
        ''' child collections are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim varList As New List(Of String)
            varList.Add("DocumentName")
            varList.Add("DocumentVariation")
            varList.Add("DateCreated")
            varList.Add("DocumentType")
            varList.Add("Path")

            Return varList
        End Function

        ''' <summary>
        ''' No foreign key name is mapped to a parent, so any name returns Nothing. ToLower is still
        ''' evaluated, so a Nothing argument throws NullReferenceException.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower
            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The Is test matches the exact runtime type only, so an instance of a class derived from
        ''' either child type falls through to False. A match means the implicit conversion in Add
        ''' succeeds. The Add raises CollectionChanged, so the fixup sets the child's tblDocument to
        ''' this document and, while tracking, records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim varEntityType As Type

            varEntityType = Entity.GetType

            If varEntityType Is GetType(tblDocumentVersion) Then
                Me.tblDocumentVersions.Add(Entity)
                Return True
            End If

            If varEntityType Is GetType(tblEventRelatedDocument) Then
                Me.tblEventRelatedDocuments.Add(Entity)
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' True reports only that the type matched. Remove's own result is not passed on, so True
        ''' also comes back for a child that was not in the collection. A removal that does happen
        ''' runs the fixup, which clears the child's link if it pointed here and, while tracking,
        ''' records the removal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim varEntityType As Type

            varEntityType = Entity.GetType

            If varEntityType Is GetType(tblDocumentVersion) Then
                Me.tblDocumentVersions.Remove(Entity)
                Return True
            End If

            If varEntityType Is GetType(tblEventRelatedDocument) Then
                Me.tblEventRelatedDocuments.Remove(Entity)
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The KnownType attributes for both child types let the serializer write the child
        ''' collections, so the clone holds copies of every reachable child. Deserializing the copy
        ''' runs the callbacks below, which skip fixups while the copy is built and enable tracking
        ''' at the end. The stream is rewound before reading because WriteObject leaves it at its
        ''' end.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As System.Runtime.Serialization.DataContractSerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblDocument))

            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                ser.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblDocument)
            End Using
        End Function

        <DataMember()> _
        Public Property DocumentID() As Guid

            Get
                Return Me._documentID
            End Get
            Set(ByVal value As Guid)
                ' A different key is accepted only while tracking is off or the object is Added;
                ' otherwise it throws and nothing changes.
                If Not Object.Equals(Me._documentID, value) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'DocumentID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._documentID = value
                    Me.OnPropertyChanged("DocumentID")
                End If
            End Set
        End Property
        Private _documentID As Guid


        <DataMember()> _
        Public Property DocumentName() As String

            Get
                Return Me._documentName
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._documentName, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DocumentName", Me._documentName)
                    Me._documentName = value
                    Me.OnPropertyChanged("DocumentName")
                End If
            End Set
        End Property
        Private _documentName As String


        <DataMember()> _
        Public Property DocumentVariation() As String

            Get
                Return Me._documentVariation
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._documentVariation, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DocumentVariation", Me._documentVariation)
                    Me._documentVariation = value
                    Me.OnPropertyChanged("DocumentVariation")
                End If
            End Set
        End Property
        Private _documentVariation As String


        <DataMember()> _
        Public Property DateCreated() As DateTime

            Get
                Return Me._dateCreated
            End Get
            Set(ByVal value As DateTime)
                ' DateTime equality compares ticks only, so a value that differs just in Kind
                ' counts as unchanged and is not recorded.
                If (Object.Equals(Me._dateCreated, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DateCreated", Me._dateCreated)
                    Me._dateCreated = value
                    Me.OnPropertyChanged("DateCreated")
                End If
            End Set
        End Property
        Private _dateCreated As DateTime


        ''' <summary>
        ''' A Short, so DocumentType holds -32768 to 32767.
        ''' </summary>
        <DataMember()> _
        Public Property DocumentType() As Short

            Get
                Return Me._documentType
            End Get
            Set(ByVal value As Short)
                If (Object.Equals(Me._documentType, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("DocumentType", Me._documentType)
                    Me._documentType = value
                    Me.OnPropertyChanged("DocumentType")
                End If
            End Set
        End Property
        Private _documentType As Short


        <DataMember()> _
        Public Property Path() As String

            Get
                Return Me._path
            End Get
            Set(ByVal value As String)
                If (Object.Equals(Me._path, value) = False) Then
                    Me.ChangeTracker.RecordOriginalValue("Path", Me._path)
                    Me._path = value
                    Me.OnPropertyChanged("Path")
                End If
            End Set
        End Property
        Private _path As String


        ''' <summary>
        ''' The getter creates an empty collection on first read and attaches
        ''' FixuptblDocumentVersions, so each later Add or Remove runs the fixup. Replacing the
        ''' whole collection throws while tracking is on. When a replacement is allowed, the handler
        ''' moves from the old collection to the new one. Items already in the new collection get no
        ''' fixup or recording, since only later changes raise CollectionChanged.
        ''' </summary>
        <DataMember()> _
        Public Property tblDocumentVersions() As TrackableCollection(Of tblDocumentVersion)

            Get
                If _tblDocumentVersions Is Nothing Then
                    _tblDocumentVersions = New TrackableCollection(Of tblDocumentVersion)
                    AddHandler _tblDocumentVersions.CollectionChanged, AddressOf FixuptblDocumentVersions
                End If
                Return _tblDocumentVersions
            End Get
            Set(ByVal value As TrackableCollection(Of tblDocumentVersion))
                If Not Object.ReferenceEquals(_tblDocumentVersions, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDocumentVersions IsNot Nothing Then
                        RemoveHandler _tblDocumentVersions.CollectionChanged, AddressOf FixuptblDocumentVersions
                    End If
                    _tblDocumentVersions = value
                    If _tblDocumentVersions IsNot Nothing Then
                        AddHandler _tblDocumentVersions.CollectionChanged, AddressOf FixuptblDocumentVersions
                    End If
                    OnNavigationPropertyChanged("tblDocumentVersions")
                End If
            End Set
        End Property
        Private _tblDocumentVersions As TrackableCollection(Of tblDocumentVersion)


        ''' <summary>
        ''' Follows the same pattern as tblDocumentVersions but is wired to
        ''' FixuptblEventRelatedDocuments. Each collection has its own handler, so the fixup records
        ''' changes under the right property name.
        ''' </summary>
        <DataMember()> _
        Public Property tblEventRelatedDocuments() As TrackableCollection(Of tblEventRelatedDocument)

            Get
                If _tblEventRelatedDocuments Is Nothing Then
                    _tblEventRelatedDocuments = New TrackableCollection(Of tblEventRelatedDocument)
                    AddHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
                End If
                Return _tblEventRelatedDocuments
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventRelatedDocument))
                If Not Object.ReferenceEquals(_tblEventRelatedDocuments, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblEventRelatedDocuments IsNot Nothing Then
                        RemoveHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
                    End If
                    _tblEventRelatedDocuments = value
                    If _tblEventRelatedDocuments IsNot Nothing Then
                        AddHandler _tblEventRelatedDocuments.CollectionChanged, AddressOf FixuptblEventRelatedDocuments
                    End If
                    OnNavigationPropertyChanged("tblEventRelatedDocuments")
                End If
            End Set
        End Property
        Private _tblEventRelatedDocuments As TrackableCollection(Of tblEventRelatedDocument)

        ''' <summary>
        ''' Only Unchanged or Modified objects end up Modified, so Added and Deleted survive later
        ''' edits. Collection replacement goes through OnNavigationPropertyChanged instead and
        ''' leaves the state alone.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Set(ByVal value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
        End Property

        ''' <summary>
        ''' On a switch to Deleted, both collections are emptied.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            _isDeserializing = True
        End Sub


        ''' <summary>
        ''' The flag is cleared first so fixups resume. The tracker is then created if needed and
        ''' enabled, so edits of the deserialized document are recorded.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            _isDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clear raises CollectionChanged on each collection, so the fixup handlers run with
        ''' whatever items that event reports.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDocumentVersions.Clear()
            Me.tblEventRelatedDocuments.Clear()
        End Sub

        ''' <summary>
        ''' Skipped during deserialization, where the serializer sets the children's references
        ''' itself. Each added child gets this document as its tblDocument. While this document is
        ''' tracked, an untracked child starts tracking before the addition is recorded, so the
        ''' child's own edits are recorded too.
        ''' </summary>
        Private Sub FixuptblDocumentVersions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (e.NewItems IsNot Nothing) Then
                For Each newItem In e.NewItems
                    ' Each item is converted from Object at run time; an item of another type
                    ' throws InvalidCastException.
                    Dim item As tblDocumentVersion = newItem
                    item.tblDocument = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDocumentVersions", item)
                    End If
                Next
            End If

            ' A removed child's link is cleared only if it still points here, so a child already
            ' moved to another document keeps its new link. While tracking, the removal is
            ' recorded under the property name.
            If (e.OldItems IsNot Nothing) Then
                For Each oldItem In e.OldItems
                    Dim item As tblDocumentVersion = oldItem
                    If (Object.ReferenceEquals(item.tblDocument, Me)) Then
                        item.tblDocument = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDocumentVersions", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Mirrors FixuptblDocumentVersions for tblEventRelatedDocument children: it has the same
        ''' deserialization skip, back-reference setting, tracking start and recording, under the
        ''' tblEventRelatedDocuments property name.
        ''' </summary>
        Private Sub FixuptblEventRelatedDocuments(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (e.NewItems IsNot Nothing) Then
                For Each newItem In e.NewItems
                    Dim item As tblEventRelatedDocument = newItem
                    item.tblDocument = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblEventRelatedDocuments", item)
                    End If
                Next
            End If

            If (e.OldItems IsNot Nothing) Then
                For Each oldItem In e.OldItems
                    Dim item As tblEventRelatedDocument = oldItem
                    If (Object.ReferenceEquals(item.tblDocument, Me)) Then
                        item.tblDocument = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblEventRelatedDocuments", item)
                    End If
                Next
            End If
        End Sub
    End Class

End Namespace
