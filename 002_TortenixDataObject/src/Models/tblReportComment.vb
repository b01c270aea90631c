' Represents a report comment record as a self-tracking entity. Each scalar property records its
' original value in a lazily created ObjectChangeTracker and marks the object Modified. A category
' parent reference and a child collection of discipline comments are kept in step with the foreign
' key by fixup methods. Setting the parent runs FixuptblReportCommentCategory, which moves the
' object between the parents' tblReportComments lists and copies the parent key; changes to the
' child collection run FixuptblReportDisciplineComments, which sets each child's back-reference.
' An IsDeserializing flag, set by the serialization callbacks, turns the fixups off while a graph
' is read, and tracking is switched on once reading completes.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference makes the serializer keep shared references, so a parent and its children that point
''' at each other are written once and rebuilt as the same objects; the KnownType entries let it
''' handle the related entity types reachable through the navigation properties.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblReportCommentCategory))> _
<KnownType(GetType(tblReportDisciplineComment))> _
Public Class tblReportComment
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged
    Private _reportComment As Guid
    Private _reportCommentCategory As Guid
    Private _commentText As String
    Private _archive As Boolean
    Private _position As Short

    ''' <summary>
    ''' The parent reference must agree with _reportCommentCategory whenever it is set; the child
    ''' collection stays Nothing until its property is first read.
    ''' </summary>
    Private _tblReportCommentCategory As tblReportCommentCategory
    Private _tblReportDisciplineComments As TrackableCollection(Of tblReportDisciplineComment)

    ''' <summary>
    ''' Values go through the property setters rather than the fields, so each one that differs from
    ''' the field default raises PropertyChanged, and the first access creates the change tracker;
    ''' the key gets a fresh Guid so a new comment can be identified before it is saved.
    ''' </summary>
    Public Sub New()
        ReportComment = Guid.NewGuid()
        ReportCommentCategory = New Guid()
        CommentText = ""
        Archive = False
    End Sub

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            ' Mid returns at most the first 100 characters: a 250-character comment shows
            ' characters 1 to 100, and a 40-character comment shows all 40.
            Return Mid(CommentText, 1, 100)
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return ReportComment
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' Must match the name of the ReportComment property, which is the key returned by
            ' RecordCardID.
            Return "ReportComment"
        End Get
    End Property

    Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _reportComment
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Report Comment"
    End Function

    ''' <summary>
    ''' Lists only the editable scalar properties; the key and both navigation properties are left
    ''' out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim rc As New List(Of String)
        rc.Add("ReportCommentCategory")
        rc.Add("CommentText")
        rc.Add("Archive")
        rc.Add("Position")
        Return rc
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive through ToLower, so "ReportCommentCategory" gives
        ' tblReportCommentCategory; any other name, including a non-key property such as
        ' "CommentText", returns Nothing.
        Select Case ForeignKeyPropertyName.ToLower()
            Case "reportcommentcategory" : Return GetType(tblReportCommentCategory)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblReportComments"
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Select Case compares the runtime Type for equality, so only an exact
        ' tblReportDisciplineComment matches. Any other type returns False without touching the
        ' collection, and a successful Add passes through the collection handler, which links the
        ' child back.
        Select Case Entity.GetType
            Case GetType(tblReportDisciplineComment) : tblReportDisciplineComments.Add(CType(Entity, tblReportDisciplineComment))
            Case Else : Return False
        End Select
        Return True
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblReportDisciplineComment) : tblReportDisciplineComments.Remove(CType(Entity, tblReportDisciplineComment))
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing to memory and reading it back. Because the navigation
    ''' properties are data members, the copy includes the connected graph, and OnDeserializedMethod
    ''' leaves the copy with tracking enabled.
    ''' </summary>
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblReportComment))
        Using ms As New MemoryStream()
            serializer.WriteObject(ms, Me)
            ' Rewinds the stream so that ReadObject starts at the beginning of what WriteObject
            ' just wrote.
            ms.Position = 0
            Return CType(serializer.ReadObject(ms), tblReportComment)
        End Using
    End Function

    <DataMember()> _
    Public Property ReportComment As Guid
        Get
            Return _reportComment
        End Get
        Set(value As Guid)
            ' The key may change freely before tracking starts or while the object is Added; a
            ' tracked object in any other state throws, so the identity of a stored row is never
            ' rewritten.
            If (Not Object.Equals(_reportComment, value)) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'ReportComment' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _reportComment = value
                OnPropertyChanged("ReportComment")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property ReportCommentCategory As Guid
        Get
            Return _reportCommentCategory
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_reportCommentCategory, value)) Then
                ' The prior key is recorded before the parent check so that the tracker keeps the
                ' value the foreign key had before this change.
                ChangeTracker.RecordOriginalValue("ReportCommentCategory", _reportCommentCategory)
                If (Not IsDeserializing) Then
                    ' A loaded parent whose key no longer matches is dropped, which runs
                    ' FixuptblReportCommentCategory and takes this object out of that parent's
                    ' tblReportComments. This is skipped while deserializing because members
                    ' arrive in any order and the parent may be read before the key.
                    If (tblReportCommentCategory IsNot Nothing) AndAlso (Not Object.Equals(tblReportCommentCategory.ReportCommentCategory, value)) Then
                        tblReportCommentCategory = Nothing
                    End If
                End If
                _reportCommentCategory = value
                OnPropertyChanged("ReportCommentCategory")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property CommentText As String
        Get
            Return _commentText
        End Get
        Set(value As String)
            If (Not Object.Equals(_commentText, value)) Then
                ChangeTracker.RecordOriginalValue("CommentText", _commentText)
                _commentText = value
                OnPropertyChanged("CommentText")
            End If
        End Set
    End Property

    <DataMember()> _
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

    <DataMember()> _
    Public Property Position As Short
        Get
            Return _position
        End Get
        Set(value As Short)
            If (Not Object.Equals(_position, value)) Then
                ChangeTracker.RecordOriginalValue("Position", _position)
                _position = value
                OnPropertyChanged("Position")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property tblReportCommentCategory As tblReportCommentCategory
        Get
            Return _tblReportCommentCategory
        End Get
        Set(value As tblReportCommentCategory)
            ' The comparison is by reference, so assigning the same parent again does nothing. The
            ' field is set before the fixup so that the fixup sees the new parent and receives the
            ' old one as its argument.
            If (Not Object.ReferenceEquals(_tblReportCommentCategory, value)) Then
                Dim previousValue As tblReportCommentCategory = _tblReportCommentCategory
                _tblReportCommentCategory = value
                FixuptblReportCommentCategory(previousValue)
                ' Navigation changes raise PropertyChanged without going through
                ' OnPropertyChanged, so they do not mark the object Modified by themselves; the
                ' foreign-key copy made inside the fixup does that.
                OnNavigationPropertyChanged("tblReportCommentCategory")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property tblReportDisciplineComments As TrackableCollection(Of tblReportDisciplineComment)
        Get
            ' The handler is attached as soon as the collection is created, so every later add or
            ' remove is fixed up.
            If (_tblReportDisciplineComments Is Nothing) Then
                _tblReportDisciplineComments = New TrackableCollection(Of tblReportDisciplineComment)()
                AddHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
            End If
            Return _tblReportDisciplineComments
        End Get
        Set(value As TrackableCollection(Of tblReportDisciplineComment))
            If (Not Object.ReferenceEquals(_tblReportDisciplineComments, value)) Then
                ' Once tracking is on, replacing the whole collection would bypass the per-item
                ' addition and removal records, so it is refused.
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If (_tblReportDisciplineComments IsNot Nothing) Then
                    RemoveHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
                End If
                _tblReportDisciplineComments = value
                If (_tblReportDisciplineComments IsNot Nothing) Then
                    AddHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
                End If
                OnNavigationPropertyChanged("tblReportDisciplineComments")
            End If
        End Set
    End Property

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted are kept as they are, so editing an unsaved object stays an insert and
        ' editing a deleted one stays a delete; any other state, such as Unchanged, becomes
        ' Modified.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Binary serialization skips this field, but the data contract serializer still carries the
    ''' tracker through the DataMember property below.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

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
            ' The handler moves from the old tracker to the new one, so a replaced tracker can no
            ' longer clear this object's links and only one subscription is live.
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
        ' When the object is about to become Deleted, its navigation links are cut so that its
        ' parent and children stop referring to it.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only after the whole graph has been read, so assignments made during
        ' reading are not recorded as changes.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Setting the parent to Nothing runs the parent fixup, and Clear goes through the
        ' collection's change handler.
        tblReportCommentCategory = Nothing
        tblReportDisciplineComments.Clear()
    End Sub

    Private Sub FixuptblReportCommentCategory(previousValue As tblReportCommentCategory)
        If (IsDeserializing) Then
            Return
        End If

        ' The Contains checks make both steps idempotent. The parent's collection handling may
        ' call back into this setter, and the guards stop a duplicate entry and end that round
        ' trip.
        If (previousValue IsNot Nothing AndAlso previousValue.tblReportComments.Contains(Me)) Then
            previousValue.tblReportComments.Remove(Me)
        End If

        If (tblReportCommentCategory IsNot Nothing) Then
            If (Not tblReportCommentCategory.tblReportComments.Contains(Me)) Then
                tblReportCommentCategory.tblReportComments.Add(Me)
            End If

            ' Copies the parent's key into the foreign key; because the two now match, the
            ' foreign-key setter keeps the reference. With no new parent, the foreign key is left
            ' unchanged.
            ReportCommentCategory = tblReportCommentCategory.ReportCommentCategory
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' If the recorded original is the parent being set back, the change has been undone
            ' and its entry is removed; otherwise the previous parent is recorded. Example:
            ' changing A to B records A, and changing B back to A removes the entry.
            If (ChangeTracker.OriginalValues.ContainsKey("tblReportCommentCategory") AndAlso (ChangeTracker.OriginalValues("tblReportCommentCategory") Is tblReportCommentCategory)) Then
                ChangeTracker.OriginalValues.Remove("tblReportCommentCategory")
            Else
                ChangeTracker.RecordOriginalValue("tblReportCommentCategory", previousValue)
            End If
            ' A newly attached parent whose tracker is not enabled gets StartTracking, so both
            ' ends of the link are tracked together.
            If (tblReportCommentCategory IsNot Nothing AndAlso Not tblReportCommentCategory.ChangeTracker.ChangeTrackingEnabled) Then
                tblReportCommentCategory.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblReportDisciplineComments(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblReportDisciplineComment In e.NewItems
                ' Each new child's back-reference is set to this object, so the child side agrees
                ' with the collection.
                item.tblReportComment = Me

                If (ChangeTracker.ChangeTrackingEnabled) Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblReportDisciplineComments", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblReportDisciplineComment In e.OldItems
                ' The back-reference is cleared only if it still points here, so a child already
                ' moved to another comment keeps its new parent.
                If (ReferenceEquals(item.tblReportComment, Me)) Then
                    item.tblReportComment = Nothing
                End If

                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblReportDisciplineComments", item)
                End If
            Next
        End If
    End Sub
End Class
End Namespace
