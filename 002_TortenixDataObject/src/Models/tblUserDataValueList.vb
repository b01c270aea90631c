' A change-tracked record linking a key value to two parents, a tblUserField and a
' tblUserFieldValueListItem, each held both as a Guid foreign key and as an optional object
' reference. Scalar setters store the old value in the ObjectChangeTracker and go through
' OnPropertyChanged, which sets the state to Modified unless it is Added or Deleted. Each
' reference setter calls its own fixup, which keeps the matching parent's tblUserDataValueLists
' collection in step, copies the parent's key into the foreign key and records the reference
' change. Changing a foreign key to a Guid that no longer matches the attached parent drops that
' reference, so the Guid and the object cannot disagree. During data-contract deserialization
' IsDeserializing suppresses these fixups, and OnDeserializedMethod then enables tracking.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
<KnownType(GetType(tblUserField))>
<KnownType(GetType(tblUserFieldValueListItem))>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblUserDataValueList
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
  ''' <summary>
  ''' Identity Guid used by EntityKey; it may change only while untracked or in the Added state.
  ''' </summary>
  Private _userDataValueListID As Guid
  Private _userFieldID As Guid
  Private _keyValue As Guid
  Private _userFieldValueListItemID As Guid
  Private _tblUserField As tblUserField
  Private _tblUserFieldValueListItem As tblUserFieldValueListItem

  Public Sub New()


  End Sub


  Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
    Return _userDataValueListID
  End Function

  Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
    Return "User Data Value List"
  End Function

  ''' <summary>
  ''' A fresh list of the three non-key scalar properties on each call; the identity and both
  ''' references are left out.
  ''' </summary>
  Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
    Dim thisList As New List(Of String)
    thisList.Add("UserFieldID")
    thisList.Add("KeyValue")
    thisList.Add("UserFieldValueListItemID")

    Return thisList
  End Function

  ''' <summary>
  ''' Lowercasing makes the match case-insensitive: "UserFieldID" gives GetType(tblUserField),
  ''' "UserFieldValueListItemID" gives GetType(tblUserFieldValueListItem), anything else Nothing. A
  ''' Nothing argument fails at ToLower.
  ''' </summary>
  Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
    Dim lowerName As String = ForeignKeyPropertyName.ToLower

    Select Case lowerName
      Case "userfieldid"
        Return GetType(tblUserField)
      Case "userfieldvaluelistitemid"
        Return GetType(tblUserFieldValueListItem)
    End Select

    Return Nothing
  End Function

  Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
    Return "tblUserDataValueLists"
  End Function

  ''' <summary>
  ''' This type has no child collections, so False is returned for any entity passed in.
  ''' </summary>
  Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
    Dim EntityType As Type = Entity.GetType

    Return False
  End Function

  Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
    Dim EntityType As Type = Entity.GetType

    Return False
  End Function

  ''' <summary>
  ''' Deep copy by serializing to memory and reading back; both parents are DataMembers and
  ''' KnownTypes, so they are copied with it, and IsReference:=True keeps shared references shared.
  ''' </summary>
  Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
    Dim dcSerializer As New DataContractSerializer(GetType(tblUserDataValueList))
    Using ms As MemoryStream = New MemoryStream()
      dcSerializer.WriteObject(ms, Me)
      ' Reset to the start so ReadObject reads the bytes just written.
      ms.Position = 0

      Return DirectCast(dcSerializer.ReadObject(ms), tblUserDataValueList)
    End Using
  End Function

  <DataMember()>
Public Property UserDataValueListID() As Guid
    Get
      Return _userDataValueListID
    End Get
    Set(value As Guid)
      ' For example a tracked object in the Modified state throws here, while a newly Added or
      ' untracked one accepts the new Guid.
      If Object.Equals(_userDataValueListID, value) = False Then
        If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
          Throw New InvalidOperationException("The property 'UserDataValueListID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
        End If

        _userDataValueListID = value
        OnPropertyChanged("UserDataValueListID")
      End If
    End Set
  End Property

  <DataMember()>
Public Property UserFieldID() As Guid
    Get
      Return _userFieldID
    End Get
    Set(value As Guid)
      ' The new value is compared with the parent's UserField property. With a parent whose
      ' UserField is G1, setting G2 clears tblUserField and removes this object from that parent's
      ' collection; setting G1 keeps it.
      If Object.Equals(_userFieldID, value) = False Then
        ChangeTracker.RecordOriginalValue("UserFieldID", _userFieldID)
        If IsDeserializing = False Then
          If tblUserField Is Nothing = False Then
            If Object.Equals(tblUserField.UserField, value) = False Then
              tblUserField = Nothing
            End If
          End If
        End If

        _userFieldID = value
        OnPropertyChanged("UserFieldID")
      End If
    End Set
  End Property

  <DataMember()>
Public Property KeyValue() As Guid
    Get
      Return _keyValue
    End Get
    Set(value As Guid)
      If Object.Equals(_keyValue, value) = False Then
        ChangeTracker.RecordOriginalValue("KeyValue", _keyValue)
        _keyValue = value
        OnPropertyChanged("KeyValue")
      End If
    End Set
  End Property

  <DataMember()>
Public Property UserFieldValueListItemID() As Guid
    Get
      Return _userFieldValueListItemID
    End Get
    Set(value As Guid)
      ' Same pattern for the second parent: after the old value is recorded, a Guid differing from
      ' the attached item's UserFieldValueListItemID detaches the item, outside deserialization
      ' only.
      If Object.Equals(_userFieldValueListItemID, value) = False Then
        ChangeTracker.RecordOriginalValue("UserFieldValueListItemID", _userFieldValueListItemID)
        If IsDeserializing = False Then
          If tblUserFieldValueListItem Is Nothing = False Then
            If Object.Equals(tblUserFieldValueListItem.UserFieldValueListItemID, value) = False Then
              tblUserFieldValueListItem = Nothing
            End If
          End If
        End If

        _userFieldValueListItemID = value
        OnPropertyChanged("UserFieldValueListItemID")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The field changes before FixuptblUserField runs, so the fixup sees the new parent and gets the
  ''' replaced one as previousValue.
  ''' </summary>
  <DataMember()>
Public Property tblUserField() As tblUserField
    Get
      Return _tblUserField
    End Get
    Set(value As tblUserField)
      If ReferenceEquals(_tblUserField, value) = False Then
        Dim previousValue As tblUserField = _tblUserField
        _tblUserField = value
        FixuptblUserField(previousValue)
        OnNavigationPropertyChanged("tblUserField")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Compared by reference; two distinct objects with equal keys still count as a change and go
  ''' through FixuptblUserFieldValueListItem.
  ''' </summary>
  <DataMember()>
Public Property tblUserFieldValueListItem() As tblUserFieldValueListItem
    Get
      Return _tblUserFieldValueListItem
    End Get
    Set(value As tblUserFieldValueListItem)
      If ReferenceEquals(_tblUserFieldValueListItem, value) = False Then
        Dim previousValue As tblUserFieldValueListItem = _tblUserFieldValueListItem
        _tblUserFieldValueListItem = value
        FixuptblUserFieldValueListItem(previousValue)
        OnNavigationPropertyChanged("tblUserFieldValueListItem")
      End If
    End Set
  End Property

  Protected Overridable Sub OnPropertyChanged(propertyName As String)
    ' Added and Deleted survive scalar edits; any other state becomes Modified before listeners
    ' are told.
    If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
      ChangeTracker.State = ObjectState.Modified
    End If

    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  ''' <summary>
  ''' Reference changes notify listeners without touching the state directly; the foreign-key copy
  ''' inside each fixup is what may mark the object Modified.
  ''' </summary>
  Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  <DataMember()>
Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
    Get
      ' Built on first read and wired to HandleObjectStateChanging, so every tracker this object
      ' uses reacts to deletion.
      If _changeTracker Is Nothing Then
        _changeTracker = New ObjectChangeTracker()
        AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
      End If
      Return _changeTracker
    End Get
    Set(value As ObjectChangeTracker)
      ' Unhooks the old tracker before wiring the new one, so a replaced tracker moving to Deleted
      ' no longer clears this object's references.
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
  ''' Not written by [Serializable]-style serialization; data contracts carry the tracker through
  ''' the ChangeTracker property.
  ''' </summary>
  <NonSerialized()>
Private _changeTracker As ObjectChangeTracker

  ''' <summary>
  ''' On a move to Deleted both references are cleared, which through the fixups takes this object
  ''' out of both parents' collections.
  ''' </summary>
  Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
    If e.NewState = ObjectState.Deleted Then
      ClearNavigationProperties()
    End If
  End Sub

  ''' <summary>
  ''' Follows another object into the Deleted state by calling MarkAsDeleted on this one.
  ''' </summary>
  Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
    If (e.NewState = ObjectState.Deleted) Then
      Me.MarkAsDeleted()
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
  ''' Set before any member is read so setters and fixups leave parent collections alone during
  ''' reconstruction.
  ''' </summary>
  <OnDeserializing()>
Public Sub OnDeserializingMethod(context As StreamingContext)
    IsDeserializing = True
  End Sub

  ''' <summary>
  ''' Cleared after reading finishes, and tracking is switched on so later edits are recorded.
  ''' </summary>
  <OnDeserialized()>
Public Sub OnDeserializedMethod(context As StreamingContext)
    IsDeserializing = False
    ChangeTracker.ChangeTrackingEnabled = True
  End Sub

  ''' <summary>
  ''' Each assignment runs its own fixup, so both parents drop this object and the prior references
  ''' are recorded as original values when tracking is on.
  ''' </summary>
  Protected Overridable Sub ClearNavigationProperties()
    tblUserField = Nothing
    tblUserFieldValueListItem = Nothing
  End Sub

  ''' <summary>
  ''' Moves this object from previousValue's tblUserDataValueLists collection to the new parent's,
  ''' checking Contains first so neither collection gains a duplicate.
  ''' </summary>
  Private Sub FixuptblUserField(previousValue As tblUserField)
    If IsDeserializing Then
      Return
    End If

    If previousValue IsNot Nothing AndAlso previousValue.tblUserDataValueLists.Contains(Me) Then
      previousValue.tblUserDataValueLists.Remove(Me)
    End If

    If tblUserField IsNot Nothing Then
      If Not tblUserField.tblUserDataValueLists.Contains(Me) Then
        tblUserField.tblUserDataValueLists.Add(Me)
      End If

      ' The parent's key property is UserField; copying it makes the UserFieldID setter see a
      ' match and keep the reference.
      UserFieldID = tblUserField.UserField
    End If

    ' Example: replacing parent A with B records A; setting A back later finds A recorded and
    ' removes the entry instead of recording B.
    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblUserField") AndAlso
         (ChangeTracker.OriginalValues("tblUserField") Is tblUserField) Then
        ' The original parent was being tracked and is now its original value
        ' so just remove the original value from the original values collection.
        ChangeTracker.OriginalValues.Remove("tblUserField")
      Else
        ' The original parent is not being tracked but the current parent is 
        ' so record the original parent as having been added.
        ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
      End If

      ' A parent that arrives untracked starts tracking so its own edits are kept as well.
      If tblUserField IsNot Nothing AndAlso Not tblUserField.ChangeTracker.ChangeTrackingEnabled Then
        tblUserField.StartTracking()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Mirrors FixuptblUserField for the value-list item: skipped while deserializing, otherwise
  ''' moves this object between the items' tblUserDataValueLists collections.
  ''' </summary>
  Private Sub FixuptblUserFieldValueListItem(previousValue As tblUserFieldValueListItem)
    If IsDeserializing Then
      Return
    End If

    If previousValue IsNot Nothing AndAlso previousValue.tblUserDataValueLists.Contains(Me) Then
      previousValue.tblUserDataValueLists.Remove(Me)
    End If

    If tblUserFieldValueListItem IsNot Nothing Then
      If Not tblUserFieldValueListItem.tblUserDataValueLists.Contains(Me) Then
        tblUserFieldValueListItem.tblUserDataValueLists.Add(Me)
      End If

      ' After this copy the foreign key matches the new item, so the setter does not detach it.
      UserFieldValueListItemID = tblUserFieldValueListItem.UserFieldValueListItemID
    End If

    ' Example: item X replaced by Y records X; a later return to X finds X recorded and drops the
    ' entry.
    If ChangeTracker.ChangeTrackingEnabled Then
      If ChangeTracker.OriginalValues.ContainsKey("tblUserFieldValueListItem") AndAlso
         (ChangeTracker.OriginalValues("tblUserFieldValueListItem") Is tblUserFieldValueListItem) Then
        ' The original parent was being tracked and is now its original value
        ' so just remove the original value from the original values collection.
        ChangeTracker.OriginalValues.Remove("tblUserFieldValueListItem")
      Else
        ' The original parent is not being tracked but the current parent is 
        ' so record the original parent as having been added.
        ChangeTracker.RecordOriginalValue("tblUserFieldValueListItem", previousValue)
      End If

      ' An attached item that is not yet tracking has tracking started here.
      If tblUserFieldValueListItem IsNot Nothing AndAlso Not tblUserFieldValueListItem.ChangeTracker.ChangeTrackingEnabled Then
        tblUserFieldValueListItem.StartTracking()
      End If
    End If
  End Sub


End Class

End Namespace
