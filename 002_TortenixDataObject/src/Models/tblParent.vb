' Holds a parent record that shares its key with a contact: ParentID is kept equal to the attached
' tblContact's ContactID. Two pupil collections each tie to a different parent reference on
' tblPupil. The key and contact setters check tracking state, FixuptblContact rewrites the other
' end of the link, and original values are logged so that switching back to the original contact
' can be detected. Collection changes run fixups that set each pupil's matching parent reference
' and log additions and removals. Deserialization suspends these fixups and then enables tracking,
' while the IRecordCard members expose the key, a display name built from the contact, the archive
' flag, child edits and a deep copy.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models
''' <summary>
''' IsReference keeps shared objects and cycles as references during serialization. The KnownType
''' attributes name the contact and pupil types reachable from this class.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblContact))> _
<KnownType(GetType(tblPupil))> _
Public Class tblParent
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()> _
    Public Property ParentID() As Guid
        Get
            Return _parentID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_parentID, value) Then
                ' The key can only change while untracked or still Added, the same rule the
                ' contact setter enforces for the shared key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ParentID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' Outside deserialization, a key that differs from the attached contact's
                ' ContactID detaches that contact, because the two keys must match. While the
                ' serializer is filling members, the link is left alone.
                If Not IsDeserializing Then
                    If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                        Me.tblContact = Nothing
                    End If
                End If
                _parentID = value
                OnPropertyChanged("ParentID")
            End If
        End Set
    End Property
    Private _parentID As Guid

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ' The old flag is recorded before the overwrite, so the tracker keeps the pre-edit
                ' value.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region

#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblContact() As tblContact
        Get
            Return _tblContact
        End Get
        Set(ByVal value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                ' Once tracked and past Added, the contact can only be replaced by one with the
                ' same ContactID. For example, with ParentID X, assigning a contact whose
                ' ContactID is Y throws, while one with X is accepted.
                If ChangeTracker.ChangeTrackingEnabled AndAlso _
                        ChangeTracker.State <> ObjectState.Added AndAlso _
                        value IsNot Nothing AndAlso Not Object.Equals(ParentID, value.ContactID) Then
                    Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                End If
                ' The previous contact is captured before the field changes, so the fixup can
                ' detach it and record it as the original value.
                Dim previousValue = Me._tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    <DataMember()> _
    Public Property tblPupilByParent1ContactID() As TrackableCollection(Of tblPupil)
        Get
            ' The collection is created on first read and hooked to its fixup, so every pupil
            ' added or removed updates tblParentByParent1ContactID.
            If _tblPupilByParent1ContactID Is Nothing Then
                _tblPupilByParent1ContactID = New TrackableCollection(Of tblPupil)()
                AddHandler _tblPupilByParent1ContactID.CollectionChanged, AddressOf FixuptblPupilByParent1ContactID
            End If
            Return _tblPupilByParent1ContactID
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupil))
            If Not ReferenceEquals(_tblPupilByParent1ContactID, value) Then
                ' Replacing the whole collection is only allowed while untracked. Tracked edits
                ' must go through Add and Remove so each one is logged.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves to the new collection, so a discarded collection no longer
                ' rewrites pupils' parent links.
                If _tblPupilByParent1ContactID IsNot Nothing Then
                    RemoveHandler _tblPupilByParent1ContactID.CollectionChanged, AddressOf FixuptblPupilByParent1ContactID
                End If
                _tblPupilByParent1ContactID = value
                If _tblPupilByParent1ContactID IsNot Nothing Then
                    AddHandler _tblPupilByParent1ContactID.CollectionChanged, AddressOf FixuptblPupilByParent1ContactID
                End If
                OnNavigationPropertyChanged("tblPupilByParent1ContactID")
            End If
        End Set
    End Property
    Private _tblPupilByParent1ContactID As TrackableCollection(Of tblPupil)

    <DataMember()> _
    Public Property tblPupilByParent2ContactID() As TrackableCollection(Of tblPupil)
        Get
            ' Works the same as the first pupil collection, but its fixup targets the pupil's
            ' tblParentByParent2ContactID.
            If _tblPupilByParent2ContactID Is Nothing Then
                _tblPupilByParent2ContactID = New TrackableCollection(Of tblPupil)()
                AddHandler _tblPupilByParent2ContactID.CollectionChanged, AddressOf FixuptblPupilByParent2ContactID
            End If
            Return _tblPupilByParent2ContactID
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupil))
            If Not ReferenceEquals(_tblPupilByParent2ContactID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilByParent2ContactID IsNot Nothing Then
                    RemoveHandler _tblPupilByParent2ContactID.CollectionChanged, AddressOf FixuptblPupilByParent2ContactID
                End If
                _tblPupilByParent2ContactID = value
                If _tblPupilByParent2ContactID IsNot Nothing Then
                    AddHandler _tblPupilByParent2ContactID.CollectionChanged, AddressOf FixuptblPupilByParent2ContactID
                End If
                OnNavigationPropertyChanged("tblPupilByParent2ContactID")
            End If
        End Set
    End Property
    Private _tblPupilByParent2ContactID As TrackableCollection(Of tblPupil)

#End Region

#Region "ChangeTracking"

#Region "INotifyPropertyChanged Members"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Scalar edits mark the object Modified, but Added and Deleted states are kept.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "IObjectWithChangeTracker Members"
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and hooked so that a move to Deleted clears
            ' the contact link and both pupil collections.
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
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' As a handler for another object's ObjectStateChanging event, this marks the parent deleted
    ''' whenever that object moves to Deleted.
    ''' </summary>
    Friend Sub [HandleCascadeDelete](ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' This is set first so the contact and pupil fixups, and the key setter's detach check,
        ' stand aside while members are filled.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after the whole graph has been read.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Setting the contact to Nothing runs FixuptblContact, which releases the contact's
        ' back-reference. Clearing each pupil collection runs the matching fixup for every pupil.
        Me.tblContact = Nothing
        tblPupilByParent1ContactID.Clear()
        tblPupilByParent2ContactID.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblContact(ByVal previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If

        ' The old contact is released only if it still points here, so a contact already attached
        ' to another parent is left alone.
        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblParent, Me) Then
            previousValue.tblParent = Nothing
        End If

        If tblContact IsNot Nothing Then
            tblContact.tblParent = Me
            ' ParentID follows the contact's ContactID, keeping the shared key equal on both
            ' sides. The ParentID setter then keeps the contact, because the values now match.
            ParentID = tblContact.ContactID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the recorded original contact is the one just assigned, the change has been
            ' undone and the entry is dropped; otherwise the previous contact is recorded. For
            ' example, switching from A to B records A, and switching back to A finds A recorded
            ' and removes it.
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso _
                (ChangeTracker.OriginalValues("tblContact") Is tblContact) Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            ' A newly attached contact starts tracking so its own edits are recorded alongside
            ' this parent.
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblPupilByParent1ContactID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupil In e.NewItems
                ' Each added pupil gets this parent as its first-parent reference. When tracking
                ' is on, the pupil starts tracking and the addition is logged.
                item.tblParentByParent1ContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilByParent1ContactID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupil In e.OldItems
                ' The first-parent reference is cleared only if it still points here, so a pupil
                ' already moved to another parent keeps it.
                If ReferenceEquals(item.tblParentByParent1ContactID, Me) Then
                    item.tblParentByParent1ContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilByParent1ContactID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the same steps as the first-parent fixup, applied to tblParentByParent2ContactID and
    ''' its collection.
    ''' </summary>
    Private Sub FixuptblPupilByParent2ContactID(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupil In e.NewItems
                item.tblParentByParent2ContactID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilByParent2ContactID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupil In e.OldItems
                If ReferenceEquals(item.tblParentByParent2ContactID, Me) Then
                    item.tblParentByParent2ContactID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilByParent2ContactID", item)
                End If
            Next
        End If
    End Sub

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new Parent object.
    ''' </summary>
    Public Sub New()
        ParentID = System.Guid.NewGuid()
        ' Assigning the contact runs FixuptblContact, which copies the contact's ContactID into
        ' ParentID, so the two keys match after this line. The next line writes that shared value
        ' back to the contact.
        Me.tblContact = New tblContact
        Me.tblContact.ContactID = Me.ParentID

    End Sub

#End Region

    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            ' With no contact the name is empty. An individual shows first and last name joined by
            ' a space; otherwise the contact's ContactName is used.
            If Me.tblContact Is Nothing Then Return ""
            If Me.tblContact.Individual Then Return Me.tblContact.FirstName & " " & Me.tblContact.LastName
            Return Me.tblContact.ContactName
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.ParentID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            ' Returns "Parent" rather than the key property's name, ParentID.
            Return "Parent"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        ' Deletion goes through MarkAsDeleted. If the tracker reaches Deleted,
        ' HandleObjectStateChanging clears the contact and both pupil collections.
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey

        ' Reads the backing field directly, giving the same value as RecordCardID.
        Return Me._parentID

    End Function

    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey

        Return "Parent"

    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties

        Dim RecordProperties As New List(Of String)

        ' Only the archive flag is listed; the display text comes from the related contact.
        RecordProperties.Add("Archive")

        Return RecordProperties

    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IRecordCard.GetParentEntityType

        ' The match ignores case: "ParentID" or "parentid" both map to tblContact, reflecting the
        ' key shared with the contact. A Nothing name throws at ToLower.
        Dim TestKey As String = ForeignKeyPropertyName.ToLower()

        Select Case TestKey

            Case "parentid"
                Return GetType(tblContact)

        End Select

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName

        Return "tblParent"

    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection

        ' Every tblPupil matches the first Case, so pupils are added to
        ' tblPupilByParent1ContactID, whose fixup sets the pupil's tblParentByParent1ContactID.
        ' Other types return False.
        Select Case Entity.GetType()

            Case GetType(tblPupil)
                Me.tblPupilByParent1ContactID.Add(Entity)
                Return True
            Case GetType(tblPupil)
                Me.tblPupilByParent2ContactID.Add(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection

        ' True is returned for any tblPupil, whatever the Remove calls found.
        Select Case Entity.GetType()

            ' Only the first matching Case runs, so it removes from both collections.
            Case GetType(tblPupil)
                Me.tblPupilByParent1ContactID.Remove(Entity)
                Me.tblPupilByParent2ContactID.Remove(Entity)
                Return True
            Case GetType(tblPupil)
                Me.tblPupilByParent2ContactID.Remove(Entity)
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone

        ' The copy carries the contact and both pupil collections through their DataMembers.
        ' IsReference keeps a pupil that appears in both collections as one object in the copy.
        Dim serializer As New DataContractSerializer(GetType(tblParent))


        Using ms As New System.IO.MemoryStream()

            serializer.WriteObject(ms, Me)

            ' The stream is rewound after writing so ReadObject starts at the first byte.
            ms.Position = 0

            ' OnDeserializedMethod runs on the copy, so it comes back with tracking enabled.
            Dim obj As tblParent = DirectCast(serializer.ReadObject(ms), tblParent)

            Return obj

        End Using
    End Function
End Class
End Namespace
