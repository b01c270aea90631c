' Holds one job-role record as a change-tracked entity: a Guid key, a description, an archive flag
' and the collection of contacts attached to it. Each scalar setter sends the old value to the
' shared ObjectChangeTracker, moves the record to Modified and raises PropertyChanged. Edits to
' tblContacts run FixuptblContacts, which keeps each contact's back-reference and the tracker's
' collection records in step. The serialization callbacks suspend that fixup while a copy is being
' read, and Clone relies on this to build its copy. The IRecordCard members let a generic form
' read the key, description and archive flag and add or remove children without knowing the type.
Imports System.ComponentModel

Namespace Models

''' <summary>
''' IsReference makes the serializer write an object reached twice in the graph only once and point
''' to it afterwards; KnownType lets tblContact instances inside tblContacts be read back.
''' </summary>
<Serializable()>
<System.Runtime.Serialization.DataContract(IsReference:=True)>
<System.Runtime.Serialization.KnownType(GetType(tblContact))>
Public Class tblJobRole
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    Private _jobRole As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property JobRole() As Guid
        Get
            Return _jobRole
        End Get
        Set(ByVal value As Guid)
            ' Once tracking is on, the key can change only while the record is still Added; for
            ' any other state the setter throws before the field is touched. Assigning the same
            ' Guid again is ignored.
            If Not Object.Equals(_jobRole, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'JobRole' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _jobRole = value
                OnPropertyChanged("JobRole")
            End If
        End Set
    End Property

    Private _jobRoleDsc As String
    <System.Runtime.Serialization.DataMember()>
    Public Property JobRoleDsc() As String
        Get
            Return _jobRoleDsc
        End Get
        Set(ByVal value As String)
            ' An equal value returns early, so reassigning the same text neither records an
            ' original value nor changes the tracker state.
            If Not Object.Equals(_jobRoleDsc, value) Then
                ' The old value goes to the tracker before the field is overwritten; in the other
                ' order the tracker would receive the new text as the original.
                ChangeTracker.RecordOriginalValue("JobRoleDsc", _jobRoleDsc)
                _jobRoleDsc = value
                OnPropertyChanged("JobRoleDsc")
            End If
        End Set
    End Property

    Private _archive As Boolean
    <System.Runtime.Serialization.DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property


#End Region

#Region "Navigation Properties"

    Private _tblContacts As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblContact)
    <System.Runtime.Serialization.DataMember()>
    Public Property tblContacts() As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblContact)
        Get
            ' Created on first read, so callers never get Nothing, and subscribed at once, so
            ' every Add or Remove reaches FixuptblContacts.
            If _tblContacts Is Nothing Then
                _tblContacts = New Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblContact)()
                AddHandler _tblContacts.CollectionChanged, AddressOf FixuptblContacts
            End If
            Return _tblContacts
        End Get
        Set(ByVal value As Tortenix.DataObject.Models.TrackableCollection(Of Tortenix.DataObject.Models.tblContact))
            ' Replacing the whole collection is refused while tracking is on. The handler moves
            ' from the old instance to the new one, so a discarded collection no longer changes
            ' this entity.
            If Not Object.ReferenceEquals(_tblContacts, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblContacts IsNot Nothing Then
                    RemoveHandler _tblContacts.CollectionChanged, AddressOf FixuptblContacts
                End If
                _tblContacts = value
                If _tblContacts IsNot Nothing Then
                    AddHandler _tblContacts.CollectionChanged, AddressOf FixuptblContacts
                End If
                OnNavigationPropertyChanged("tblContacts")
            End If
        End Set
    End Property

#End Region
#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are kept as they are, and any other state becomes Modified. Example:
        ' an Unchanged role whose Archive flips to True ends up Modified, while an Added role
        ' stays Added after the same edit.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <System.Runtime.Serialization.DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IRecordCard.ChangeTracker
        Get
            ' The tracker is created on demand and subscribed at once, so
            ' HandleObjectStateChanging is wired whichever path touches it first, including the
            ' setters the constructor calls.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is removed from the outgoing tracker before the switch, so a replaced
            ' tracker can no longer clear this entity's contacts.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only the move to Deleted matters here: a role being deleted gets its contacts detached
        ' through ClearNavigationProperties.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    Private _isDeserializing As Boolean

    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = Value
        End Set
    End Property

    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Runs before the serializer assigns any DataMember on the new instance, so
        ' FixuptblContacts ignores the collection while it is filled.
        IsDeserializing = True
    End Sub

    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The flag is cleared first and tracking is then switched on, so edits made to a
        ' deserialized object, including a Clone result, are recorded.
        IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        tblContacts.Clear()

    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblContacts(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' While a serialized copy is being read, no back-references are reassigned and no
        ' additions are logged.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            ' Each added contact gets this role as its tblJobRole. If this role is tracked, an
            ' untracked contact is started first and the addition is then logged under
            ' "tblContacts".
            For Each item As tblContact In e.NewItems
                item.tblJobRole = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblContacts", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblContact In e.OldItems
                ' The back-reference is cleared only if it still points here. If contact C's
                ' tblJobRole is already role B when role A's removal fixup runs, A leaves it
                ' alone.
                If ReferenceEquals(item.tblJobRole, Me) Then
                    item.tblJobRole = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblContacts", item)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Implement INotifyPropertyChangedEvents"
#End Region
#Region "Implements IRecordCard contents... allows common update form to manipulate records in this table"
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.JobRoleDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.JobRole
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "JobRole"
        End Get
    End Property

    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function
#End Region
#Region "Contructor - Populates the defaults.  Relies on the NotMapped attributes in the model for the Metadata "

    Sub New()
        ' All three assignments go through the setters, so the constructor already touches the
        ' change tracker and raises PropertyChanged. Deserialized copies skip this constructor and
        ' keep their serialized key.
        Me.JobRole = System.Guid.NewGuid()

        ' The field starts as Nothing, and Object.Equals(Nothing, "") is False, so this counts as
        ' a change and the tracker receives Nothing as the original value.
        Me.JobRoleDsc = ""

        ' _archive already defaults to False, so this assignment equals the current value and the
        ' setter does nothing.
        Me.Archive = False

    End Sub
#End Region
#Region "IObjectWithChangeTracker Clone - expected by the DAL when adding items to the database - also used by the view when editing items "


    Public Sub Delete() Implements IRecordCard.Delete
        ' Delegates to MarkAsDeleted; if that moves the tracker to Deleted,
        ' HandleObjectStateChanging empties tblContacts.
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' returns the object key - generally a GUID but can be anything.
    ''' </summary>
    ''' <returns>returns the value to uniquely identify this object - probably a GUID but can be any type</returns>
    ''' <remarks>provides a means for the DAL to uniquely identify the object to update</remarks>
    Public Function EntityKey() As Guid Implements IRecordCard.EntityKey
        Return Me._jobRole
    End Function

    ''' <summary>
    ''' returns the display name of this kind of record
    ''' </summary>
    Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
        Return "Job Role"
    End Function


    ''' <summary>
    ''' returns a list of table field (property) names where the field has a data binding annotation
    ''' </summary>
    Public Function GetDataboundProperties() As Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        ' Builds a new list on each call; the key JobRole and the tblContacts collection are not
        ' in it.
        Dim PropertyList As New List(Of String)
        PropertyList.Add("JobRoleDsc")
        PropertyList.Add("Archive")
        Return PropertyList
    End Function

    ''' <summary>
    ''' Returns the entity type of the parent record of the specified property.  
    ''' If the Property does not represent a Foreign Key relationship or it is has no parent then it returns nothing
    ''' </summary>
    ''' <param name="ForeignKeyPropertyName">name of the property that is a possible foreign key</param>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
        ' With only Case Else, every name returns Nothing. A Nothing argument fails on ToLower
        ' before reaching the Select.
        Dim propertyName As String = ForeignKeyPropertyName.ToLower
        Select Case propertyName
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns the Plural of the entity name - typically by adding an 's' at the end
    ''' </summary>
    Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' adds the specified entity to the appropriate collection depending on the type submitted.  
    ''' Returns false if the entity was not added.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        ' The type match is exact: a subclass of tblContact and any other type return False
        ' without touching the collection, and a Nothing entity throws on GetType. Adding goes
        ' through tblContacts, so the fixup sets the back-reference.
        If EntityType = GetType(tblContact) Then
            Me.tblContacts.Add(DirectCast(Entity, tblContact))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' removes the specified entity to the appropriate collection depending on the type submitted.  
    ''' Returns false if the entity was not removed.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        If EntityType = GetType(tblContact) Then
            ' True means only that the type matched. The result of Remove is discarded, so True
            ' also comes back for a contact that was not in the list.
            Me.tblContacts.Remove(DirectCast(Entity, tblContact))
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' clones the object and returns a copy without the change tracker and all tracking and removes the unneccesary parent associations
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
        ' Writes this role and everything reachable through its DataMembers, tblContacts included,
        ' to memory and reads it back. The read runs the two serialization callbacks, so the copy
        ' has the same key and ends with tracking on.
        Dim Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblJobRole))
        Using xMem As New System.IO.MemoryStream()
            Serializer.WriteObject(xMem, Me)
            xMem.Position = 0
            Return DirectCast(Serializer.ReadObject(xMem), tblJobRole)
        End Using

    End Function

#End Region
End Class

End Namespace
