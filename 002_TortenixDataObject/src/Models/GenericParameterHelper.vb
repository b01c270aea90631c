' Defines three data-contract entities, each carrying its own ObjectChangeTracker so that edits
' made to it can be recorded and read back through the IObjectWithChangeTracker members. Every
' scalar setter ignores an unchanged value, passes the old value to the tracker, stores the new
' one and calls OnPropertyChanged, which marks the entity Modified and raises PropertyChanged. Key
' setters instead refuse a change once tracking is on, unless the entity is Added. Relationships
' are kept consistent from both ends: a shared attachment writes back-references into children
' added to or removed from its collection, and a debtor remission's navigation setters move it
' between parents' tblDebtorRemissions collections and copy each parent's key into the matching
' foreign-key field. Deserialization switches that fix-up off while the graph is rebuilt and
' enables tracking when it finishes, and Clone relies on the same round trip.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference:=True makes the serializer write each object once and refer back to it, so the
    ''' two-way link between this attachment and the children in tblContactActivityAttachments can
    ''' be written without looping; KnownType lets the child type appear in that collection.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblContactActivityAttachment))>
    Public Class tblContactActivitySharedAttachment
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
        ''' <summary>
        ''' Key field, read directly by EntityKey as well as by SharedAttachmentID.
        ''' </summary>
        Private _sharedAttachmentID As Guid
        Private _attachmentZippedImage As Byte()
        Private _attachmentName As String
        Private _attachmentType As Byte
        ''' <summary>
        ''' Returns the Guid key straight from the backing field, so it always agrees with
        ''' SharedAttachmentID, including a value set before tracking started.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _sharedAttachmentID
        End Function
        ''' <summary>
        ''' A fixed label for the entity kind, identical for every instance.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Contact Activity Shared Attachment"
        End Function
        ''' <summary>
        ''' Lists the scalar properties other than the key; the key and the AttachmentZippedImage
        ''' bytes are not included. A new list is built on every call, so callers may change it
        ''' freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim myString As New List(Of String)
            Dim tempString As String

            tempString = "AttachmentName"
            myString.Add(tempString)
            tempString = "AttachmentType"
            myString.Add(tempString)

            Return myString
        End Function
        ''' <summary>
        ''' Every foreign-key name gives Nothing, since this entity holds no parent reference.
        ''' </summary>
        Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propertyName = ForeignKeyPropertyName.ToLower()
            Return Nothing

        End Function

        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function
        ''' <summary>
        ''' Only tblContactActivityAttachment is accepted, and the type test is exact, so an
        ''' instance of a derived type falls to the False branch. An accepted entity is added
        ''' through the tblContactActivityAttachments property, so the collection's fix-up handler
        ''' runs for it. Entity must not be Nothing, because GetType is called on it.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entType = Entity.GetType()

            If entType = GetType(tblContactActivityAttachment) Then
                Me.tblContactActivityAttachments.Add(DirectCast(Entity, tblContactActivityAttachment)) : Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection; True reports only a type match, as the Boolean returned
        ''' by Remove is not consulted.
        ''' </summary>
        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entType = Entity.GetType()

            If entType = GetType(tblContactActivityAttachment) Then
                Me.tblContactActivityAttachments.Remove(DirectCast(Entity, tblContactActivityAttachment)) : Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Makes a deep copy through a DataContractSerializer round trip in memory: every object
        ''' reachable through DataMember properties, including the child attachments and the
        ''' tracker, is written and then read back as new objects. Reading runs
        ''' OnDeserializedMethod, so the copy comes back with change tracking enabled whatever the
        ''' source's setting was.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer = New DataContractSerializer(GetType(tblContactActivitySharedAttachment))

            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the first byte that WriteObject
                ' produced.
                ms.Position = 0

                Return DirectCast(serializer.ReadObject(ms), tblContactActivitySharedAttachment)
            End Using
        End Function

        <DataMember()>
        Public Property SharedAttachmentID As Guid
            Get
                Return _sharedAttachmentID
            End Get
            Set(value As Guid)
                ' Object.Equals compares the boxed Guids by value, so assigning the current key is
                ' a no-op and raises no event.
                If Not Object.Equals(_sharedAttachmentID, value) Then
                    ' Example: a tracked entity in the Modified state throws here when given a new
                    ' key, while an entity in the Added state, or one whose tracking is off,
                    ' accepts it.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'SharedAttachmentID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' The key goes straight into the field without RecordOriginalValue, so no
                    ' original key is kept.
                    _sharedAttachmentID = value
                    OnPropertyChanged("SharedAttachmentID")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property AttachmentZippedImage As Byte()
            Get
                Return _attachmentZippedImage
            End Get
            Set(value As Byte())
                ' IsNot compares array references: assigning a different array with identical
                ' bytes counts as a change, while editing the current array in place never passes
                ' through this setter and is not recorded.
                If _attachmentZippedImage IsNot value Then
                    ' The old array is handed to the tracker before the field is overwritten, so
                    ' the recorded value is the prior one.
                    ChangeTracker.RecordOriginalValue("AttachmentZippedImage", _attachmentZippedImage)
                    _attachmentZippedImage = value
                    OnPropertyChanged("AttachmentZippedImage")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property AttachmentName As String
            Get
                Return _attachmentName
            End Get
            Set(value As String)
                ' Object.Equals treats two Nothing values as equal and compares strings by
                ' content, so setting "a" over "a" records nothing and raises nothing.
                If Not Object.Equals(_attachmentName, value) Then
                    ChangeTracker.RecordOriginalValue("AttachmentName", _attachmentName)
                    _attachmentName = value
                    OnPropertyChanged("AttachmentName")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property AttachmentType As Byte
            Get
                Return _attachmentType
            End Get
            Set(value As Byte)
                ' The Byte is boxed and compared by value; any of the 256 values from 0 to 255 is
                ' accepted.
                If Not Object.Equals(_attachmentType, value) Then
                    ChangeTracker.RecordOriginalValue("AttachmentType", _attachmentType)
                    _attachmentType = value
                    OnPropertyChanged("AttachmentType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Child collection, created on first read or supplied through the setter; whichever
        ''' collection is held has FixuptblContactActivityAttachments attached to its
        ''' CollectionChanged event.
        ''' </summary>
        Private _tblContactActivityAttachments As TrackableCollection(Of tblContactActivityAttachment)
        <DataMember()>
        Public Property tblContactActivityAttachments As TrackableCollection(Of tblContactActivityAttachment)
            Get
                ' Lazy creation means the getter returns Nothing only if the setter stored
                ' Nothing; reading the property from ClearNavigationProperties or
                ' AddEntityToCollection creates an empty collection when none existed.
                If _tblContactActivityAttachments Is Nothing Then
                    _tblContactActivityAttachments = New TrackableCollection(Of tblContactActivityAttachment)()
                    AddHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                End If
                Return _tblContactActivityAttachments
            End Get
            Set(value As TrackableCollection(Of tblContactActivityAttachment))
                ' Swapping the whole collection is allowed only while tracking is off; with
                ' tracking on, children must be added or removed item by item so the fix-up
                ' handler records each one.
                If Not Object.ReferenceEquals(_tblContactActivityAttachments, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer reach this entity; items already inside the
                    ' new collection get no fix-up, as no CollectionChanged event is raised for
                    ' them here.
                    If _tblContactActivityAttachments IsNot Nothing Then
                        RemoveHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                    End If
                    _tblContactActivityAttachments = value
                    If _tblContactActivityAttachments IsNot Nothing Then
                        AddHandler _tblContactActivityAttachments.CollectionChanged, AddressOf FixuptblContactActivityAttachments
                    End If
                    ' Raises PropertyChanged without marking the entity Modified.
                    OnNavigationPropertyChanged("tblContactActivityAttachments")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Scalar change path: Added and Deleted are left as they are and any other state becomes
        ''' Modified; for example, editing AttachmentName on an Added entity leaves it Added. The
        ''' ChangeTracker getter supplies a tracker if none is set.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Private event that implements INotifyPropertyChanged; listeners subscribe through the
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' NonSerialized affects only formatters driven by the Serializable attribute;
        ''' DataContractSerializer reaches the tracker through the DataMember property below.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creates a tracker on first use and attaches this entity's state-change handler
                ' to it, so callers never get Nothing from a fresh entity.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Detaches from the outgoing tracker first, so a replaced tracker can no longer
                ' clear this entity's relationships when it later moves to Deleted.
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
        ''' When the tracker reports a move to Deleted, the entity drops its relationships through
        ''' ClearNavigationProperties; every other state is ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks; the fix-up handler
        ''' checks it and returns early, so relationships read from the stream are not reprocessed
        ''' as edits.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer calls this before any member is read.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' The serializer calls this after all members are read: fix-up resumes and tracking is
        ''' enabled, the getter creating a tracker if the stream held none.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Empties the child collection, creating it first if it had never been read.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblContactActivityAttachments.Clear()
        End Sub

        ''' <summary>
        ''' Keeps both ends of the parent-child link, and the tracker, in step with every edit to
        ''' the child collection.
        ''' </summary>
        Private Sub FixuptblContactActivityAttachments(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Back-references read from the stream are left as written, and nothing is recorded.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newItem As tblContactActivityAttachment In e.NewItems
                    ' The back-reference is set even while tracking is off; only the recording
                    ' below depends on tracking.
                    newItem.tblContactActivitySharedAttachment = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A child joining a tracked parent is put under tracking through
                        ' StartTracking before the addition is recorded.
                        If Not newItem.ChangeTracker.ChangeTrackingEnabled Then
                            newItem.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblContactActivityAttachments", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblContactActivityAttachment In e.OldItems
                    ' Clears the back-reference only if it still points here, so a child already
                    ' moved to another parent keeps that parent.
                    If ReferenceEquals(oldItem.tblContactActivitySharedAttachment, Me) Then
                        oldItem.tblContactActivitySharedAttachment = Nothing
                    End If

                    ' Removals are recorded only while tracking is on, matching the rule for
                    ' additions.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblContactActivityAttachments", oldItem)
                    End If
                Next
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Category entity keyed by the Integer ContactCategory, with one description field and no
    ''' relationships, so its collection and navigation members have nothing to act on.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class tblContactCategory
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Private _contactCategory As Integer
        Private _contactCategoryDsc As String

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Guid.Empty
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Contact Category"
        End Function
        ''' <summary>
        ''' Only the description is listed; the Integer key is left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim myString As New List(Of String)
            Dim tempString As String

            tempString = "ContactCategoryDsc"
            myString.Add(tempString)

            Return myString
        End Function
        ''' <summary>
        ''' With no parent references, every foreign-key name gives Nothing.
        ''' </summary>
        Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propertyName = ForeignKeyPropertyName.ToLower()
            Return Nothing

        End Function

        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function
        ''' <summary>
        ''' With no child collections, every entity is refused with False; Entity must still not be
        ''' Nothing, because GetType is called on it.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entType = Entity.GetType()

            Return False

        End Function

        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entType = Entity.GetType()

            Return False

        End Function

        ''' <summary>
        ''' Same serializer round-trip copy as the other entities; the copy comes back with tracking
        ''' enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer = New DataContractSerializer(GetType(tblContactCategory))

            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0

                Return DirectCast(serializer.ReadObject(ms), tblContactCategory)
            End Using
        End Function

        <DataMember()>
        Public Property ContactCategory As Integer
            Get
                Return _contactCategory
            End Get
            Set(value As Integer)
                ' Integers are compared by value, so setting 5 over 5 changes nothing.
                If Not Object.Equals(_contactCategory, value) Then
                    ' Same key rule as the other entities: once tracking is on, only an Added
                    ' entity may take a new key.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ContactCategory' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' As with the other keys, no original value is recorded.
                    _contactCategory = value
                    OnPropertyChanged("ContactCategory")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property ContactCategoryDsc As String
            Get
                Return _contactCategoryDsc
            End Get
            Set(value As String)
                ' String comparison by content; two Nothing values count as equal.
                If Not Object.Equals(_contactCategoryDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ContactCategoryDsc", _contactCategoryDsc)
                    _contactCategoryDsc = value
                    OnPropertyChanged("ContactCategoryDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same state rule: Added and Deleted are kept, every other state becomes Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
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
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creates the tracker on demand with the Deleted handler attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Moves the Deleted handler from the outgoing tracker to the incoming one.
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
        ''' Reacts to a move to Deleted, but ClearNavigationProperties has no body here, so the call
        ''' has no effect unless a derived class overrides it.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Set only during deserialization; no fix-up handler in this class reads it.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Enables tracking once the entity is rebuilt, as in the other entities.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Overridable hook with no body, as there are no navigation properties to clear.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

    End Class

    ''' <summary>
    ''' Links a debtor to a remission: Debtor and Remission hold the parents' Guid keys, tblDebtor
    ''' and tblRemission hold the loaded parents, and the setters keep each key and its parent
    ''' reference in agreement.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDebtor))>
    <KnownType(GetType(tblRemission))>
    Public Class tblDebtorRemission
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Private _debtorRemissionID As Guid
        Private _debtor As Guid
        Private _remissionType As String
        Private _remission As Guid
        ''' <summary>
        ''' Nullable, so a remission without a date is stored as Nothing.
        ''' </summary>
        Private _remissionDate As Nullable(Of DateTime)

        ''' <summary>
        ''' Returns the DebtorRemissionID field.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _debtorRemissionID
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Debtor Remission"
        End Function
        ''' <summary>
        ''' Lists all four non-key fields, both foreign keys included.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim myString As New List(Of String)
            Dim tempString As String

            tempString = "Debtor"
            myString.Add(tempString)
            tempString = "RemissionType"
            myString.Add(tempString)
            tempString = "Remission"
            myString.Add(tempString)
            tempString = "RemissionDate"
            myString.Add(tempString)

            Return myString
        End Function
        ''' <summary>
        ''' Matching is case-insensitive: "Debtor", "debtor" and "DEBTOR" all give tblDebtor,
        ''' "remission" in any case gives tblRemission, and any other name gives Nothing. The
        ''' argument must not be Nothing, since ToLower is called on it.
        ''' </summary>
        Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propertyName = ForeignKeyPropertyName.ToLower()
            Select Case propertyName
                Case "debtor"
                    Return GetType(tblDebtor)
                Case "remission"
                    Return GetType(tblRemission)
            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Matches the name of the tblDebtorRemissions collection that both parent types expose.
        ''' </summary>
        Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDebtorRemissions"
        End Function
        ''' <summary>
        ''' No child collections here, so every entity is refused with False.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entType = Entity.GetType()

            Return False

        End Function

        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entType = Entity.GetType()

            Return False

        End Function

        ''' <summary>
        ''' Serializer round-trip copy; both loaded parents are reachable through DataMember
        ''' properties and are copied along with this entity.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer = New DataContractSerializer(GetType(tblDebtorRemission))

            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0

                Return DirectCast(serializer.ReadObject(ms), tblDebtorRemission)
            End Using
        End Function

        <DataMember()>
        Public Property DebtorRemissionID As Guid
            Get
                Return _debtorRemissionID
            End Get
            Set(value As Guid)
                ' Key setter with the same rule: no change once tracked unless Added.
                If Not Object.Equals(_debtorRemissionID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'DebtorRemissionID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _debtorRemissionID = value
                    OnPropertyChanged("DebtorRemissionID")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property Debtor As Guid
            Get
                Return _debtor
            End Get
            Set(value As Guid)
                ' Foreign-key setter: the stored Guid and the loaded tblDebtor must not disagree.
                If Not Object.Equals(_debtor, value) Then
                    ' The original key is recorded before any change to the reference.
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    ' While deserializing, the key and the reference both come from the stream and
                    ' are left as written.
                    If Not IsDeserializing Then
                        ' Example: tblDebtor has Debtor = A and this is set to B; tblDebtor
                        ' becomes Nothing, whose fix-up removes this remission from A's
                        ' tblDebtorRemissions, and then _debtor becomes B. If tblDebtor already
                        ' has key B, the reference stays.
                        If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
                            tblDebtor = Nothing
                        End If
                    End If
                    ' The field is written after the reference reset, so during that reset Debtor
                    ' still reads the old key.
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property RemissionType As String
            Get
                Return _remissionType
            End Get
            Set(value As String)
                If Not Object.Equals(_remissionType, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionType", _remissionType)
                    _remissionType = value
                    OnPropertyChanged("RemissionType")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property Remission As Guid
            Get
                Return _remission
            End Get
            Set(value As Guid)
                ' Same pattern as Debtor: a loaded tblRemission whose Remission key differs from
                ' the new value is dropped.
                If Not Object.Equals(_remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    If Not IsDeserializing Then
                        If tblRemission IsNot Nothing AndAlso Not Object.Equals(tblRemission.Remission, value) Then
                            tblRemission = Nothing
                        End If
                    End If
                    ' Written after the reference reset, as in Debtor.
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property
        <DataMember()>
        Public Property RemissionDate As Nullable(Of DateTime)
            Get
                Return _remissionDate
            End Get
            Set(value As Nullable(Of DateTime))
                ' For Nullable values, two empty values count as equal, so setting Nothing over
                ' Nothing does nothing.
                If Not Object.Equals(_remissionDate, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionDate", _remissionDate)
                    _remissionDate = value
                    OnPropertyChanged("RemissionDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Loaded parent debtor; assigning it moves this entity between debtors' collections and
        ''' copies the debtor's key into Debtor.
        ''' </summary>
        Private _tblDebtor As tblDebtor
        <DataMember()>
        Public Property tblDebtor As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                ' Reference comparison: assigning the current parent object again does nothing.
                If _tblDebtor IsNot value Then
                    ' The new value is stored before FixuptblDebtor runs, so the fix-up reads the
                    ' new parent through tblDebtor and receives the old one as its argument.
                    Dim previousValue = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Loaded parent remission, handled exactly like tblDebtor through FixuptblRemission.
        ''' </summary>
        Private _tblRemission As tblRemission
        <DataMember()>
        Public Property tblRemission As tblRemission
            Get
                Return _tblRemission
            End Get
            Set(value As tblRemission)
                ' Same order as tblDebtor: the field is written first, then the fix-up runs with
                ' the previous value.
                If _tblRemission IsNot value Then
                    Dim previousValue = _tblRemission
                    _tblRemission = value
                    FixuptblRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemission")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same state rule as the other entities.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Used by both navigation setters; the state is left untouched.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creates the tracker on demand with the Deleted handler attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Moves the Deleted handler from the outgoing tracker to the incoming one.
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
        ''' On a move to Deleted, both parent references are released through
        ''' ClearNavigationProperties.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Checked by both fix-ups and both foreign-key setters to skip relationship work while the
        ''' stream is read.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Enables tracking once both keys and both references have been read.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Setting each reference to Nothing runs its fix-up, removing this entity from that
        ''' parent's tblDebtorRemissions; Debtor and Remission keep their values, since the fix-ups
        ''' copy a key only when a parent is present.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDebtor = Nothing
            Me.tblRemission = Nothing
        End Sub

        ''' <summary>
        ''' Brings the parents' collections, the Debtor key and the tracker in line after tblDebtor
        ''' changes.
        ''' </summary>
        Private Sub FixuptblDebtor(previousValue As tblDebtor)
            If Me.IsDeserializing Then
                Return
            End If

            ' The Contains checks mean an absent entry is not removed and this entity is never
            ' added twice to a debtor's collection.
            If previousValue IsNot Nothing AndAlso previousValue.tblDebtorRemissions.Contains(Me) Then
                previousValue.tblDebtorRemissions.Remove(Me)
            End If

            If tblDebtor IsNot Nothing Then
                If Not tblDebtor.tblDebtorRemissions.Contains(Me) Then
                    tblDebtor.tblDebtorRemissions.Add(Me)
                End If

                ' Goes through the Debtor setter, so the key change is recorded and raises
                ' PropertyChanged; as the keys now match, that setter leaves tblDebtor in place.
                Debtor = tblDebtor.Debtor
            End If

            ' Reference bookkeeping happens only while tracking is on.
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Example: if an earlier edit left debtor D1 recorded under "tblDebtor" and the
                ' reference is now set back to D1, the entry is removed because the change has
                ' been undone; otherwise the previous debtor is recorded.
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                ' A parent attached to a tracked entity is put under tracking through
                ' StartTracking.
                If tblDebtor IsNot Nothing AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    tblDebtor.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps for the remission side: leave the previous remission's tblDebtorRemissions,
        ''' join the new one's, copy its Remission key and update the "tblRemission" original value.
        ''' </summary>
        Private Sub FixuptblRemission(previousValue As tblRemission)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDebtorRemissions.Contains(Me) Then
                previousValue.tblDebtorRemissions.Remove(Me)
            End If

            If tblRemission IsNot Nothing Then
                If Not tblRemission.tblDebtorRemissions.Contains(Me) Then
                    tblRemission.tblDebtorRemissions.Add(Me)
                End If

                ' Goes through the Remission setter, which records the key change; because the
                ' keys now match, tblRemission is kept.
                Remission = tblRemission.Remission
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' An entry holding the current remission means the reference has returned to its
                ' original, so the entry is dropped.
                If ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso ChangeTracker.OriginalValues("tblRemission") Is tblRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
                End If
                ' Starts tracking on a newly attached remission that is not yet tracked.
                If tblRemission IsNot Nothing AndAlso Not tblRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemission.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
