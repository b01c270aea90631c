' A change-tracked record holding a text value and three Guids, with an optional reference to a
' parent tblUserField object. Scalar setters record the old value in the ObjectChangeTracker and
' call OnPropertyChanged, which marks the tracker Modified unless it is Added or Deleted, then
' raises PropertyChanged. Assigning the parent reference runs FixuptblUserField, which moves this
' object between parents' tblUserDataTexts collections, copies the parent's UserField Guid into
' the foreign key and records the parent change. Data-contract deserialization sets
' IsDeserializing so these fixups are skipped until OnDeserializedMethod turns tracking on.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
<KnownType(GetType(tblUserField))>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class tblUserDataText
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
  ''' <summary>
  ''' Identity Guid returned by EntityKey; its setter refuses changes while the object is tracked
  ''' and not in the Added state.
  ''' </summary>
  Private _userDataText As Guid
  Private _userField As Guid
  Private _keyValue As Guid
  Private _userData As String
  Private _tblUserField As tblUserField

  Public Sub New()


  End Sub


  Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
    Return _userDataText
  End Function

  Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
    Return "User Data Text"
  End Function

  ''' <summary>
  ''' Builds a new list on each call, so callers may change it freely; the key UserDataText and the
  ''' tblUserField reference are not in it.
  ''' </summary>
  Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
    Dim thisList As New List(Of String)
    thisList.Add("UserField")
    thisList.Add("KeyValue")
    thisList.Add("UserData")

    Return thisList
  End Function

  ''' <summary>
  ''' The name is lowered first, so "UserField" and "USERFIELD" both give GetType(tblUserField); any
  ''' other name gives Nothing. ForeignKeyPropertyName must not be Nothing, since ToLower is called
  ''' on it.
  ''' </summary>
  Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
    Dim lowerName As String = ForeignKeyPropertyName.ToLower

    Select Case lowerName
      Case "userfield"
        Return GetType(tblUserField)
    End Select

    Return Nothing
  End Function

  Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
    Return "tblUserDataTexts"
  End Function

  ''' <summary>
  ''' No collection properties exist on this type, so False is returned for whatever entity is
  ''' passed.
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
  ''' Deep copy by a DataContractSerializer round trip; IsReference:=True keeps shared references
  ''' intact, and the parent tblUserField goes along because it is a DataMember listed as a
  ''' KnownType.
  ''' </summary>
  Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
    Dim dcSerializer As New DataContractSerializer(GetType(tblUserDataText))
    Using ms As MemoryStream = New MemoryStream()
      dcSerializer.WriteObject(ms, Me)
      ' Rewinds the stream so ReadObject starts at the data just written rather than at its end.
      ms.Position = 0

      Return DirectCast(dcSerializer.ReadObject(ms), tblUserDataText)
    End Using
  End Function

  <DataMember()>
Public Property UserDataText() As Guid
    Get
      Return _userDataText
    End Get
    Set(value As Guid)
      ' A key change is allowed only when tracking is off or the state is Added; a tracked object
      ' in any other state, such as Modified, throws here.
      If Object.Equals(_userDataText, value) = False Then
        If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
          Throw New InvalidOperationException("The property 'UserDataText' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
        End If

        _userDataText = value
        OnPropertyChanged("UserDataText")
      End If
    End Set
  End Property

  <DataMember()>
Public Property UserField() As Guid
    Get
      Return _userField
    End Get
    Set(value As Guid)
      ' The old value is recorded first. Outside deserialization, a new Guid that differs from the
      ' attached parent's UserField drops the parent reference, and that assignment's fixup
      ' removes this object from the old parent's collection.
      If Object.Equals(_userField, value) = False Then
        ChangeTracker.RecordOriginalValue("UserField", _userField)
        If IsDeserializing = False Then
          If tblUserField Is Nothing = False Then
            If Object.Equals(tblUserField.UserField, value) = False Then
              tblUserField = Nothing
            End If
          End If
        End If

        _userField = value
        OnPropertyChanged("UserField")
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
Public Property UserData() As String
    Get
      Return _userData
    End Get
    Set(value As String)
      If Object.Equals(_userData, value) = False Then
        ChangeTracker.RecordOriginalValue("UserData", _userData)
        _userData = value
        OnPropertyChanged("UserData")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Compared by reference, and the field is set before the fixup so FixuptblUserField reads the
  ''' new parent through the property. Only PropertyChanged is raised here; any Modified state comes
  ''' from the UserField assignment inside the fixup.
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

  Protected Overridable Sub OnPropertyChanged(propertyName As String)
    ' Added and Deleted are kept as they are so a scalar edit does not turn a new or deleted
    ' object into a plain modification.
    If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
      ChangeTracker.State = ObjectState.Modified
    End If

    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  <DataMember()>
Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
    Get
      ' Created lazily on first access, with the state handler attached so a later move to Deleted
      ' clears the parent reference.
      If _changeTracker Is Nothing Then
        _changeTracker = New ObjectChangeTracker()
        AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
      End If
      Return _changeTracker
    End Get
    Set(value As ObjectChangeTracker)
      ' The handler is moved from the old tracker to the new one so that only the current
      ' tracker's state changes affect this object.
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
  ''' Left out of [Serializable]-style serialization; the data-contract path carries the tracker
  ''' through the ChangeTracker property instead.
  ''' </summary>
  <NonSerialized()>
Private _changeTracker As ObjectChangeTracker

  Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
    If e.NewState = ObjectState.Deleted Then
      ClearNavigationProperties()
    End If
  End Sub

  ''' <summary>
  ''' When the observed object's new state is Deleted, this object is marked deleted too.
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
  ''' Raised before members are read, so setters skip parent clearing and collection fixups while
  ''' the graph is still being rebuilt.
  ''' </summary>
  <OnDeserializing()>
Public Sub OnDeserializingMethod(context As StreamingContext)
    IsDeserializing = True
  End Sub

  <OnDeserialized()>
Public Sub OnDeserializedMethod(context As StreamingContext)
    IsDeserializing = False
    ChangeTracker.ChangeTrackingEnabled = True
  End Sub

  Protected Overridable Sub ClearNavigationProperties()
    tblUserField = Nothing
  End Sub

  ''' <summary>
  ''' Runs after _tblUserField already holds the new value; previousValue is the parent being
  ''' replaced, and may be Nothing.
  ''' </summary>
  Private Sub FixuptblUserField(previousValue As tblUserField)
    If IsDeserializing Then
      Return
    End If

    If previousValue IsNot Nothing AndAlso previousValue.tblUserDataTexts.Contains(Me) Then
      previousValue.tblUserDataTexts.Remove(Me)
    End If

    If tblUserField IsNot Nothing Then
      If Not tblUserField.tblUserDataTexts.Contains(Me) Then
        tblUserField.tblUserDataTexts.Add(Me)
      End If

      ' After this copy the parent's UserField equals the new foreign key, so the UserField setter
      ' keeps the reference instead of clearing it.
      UserField = tblUserField.UserField
    End If

    ' Example: parent A replaced by B records A; if B is later replaced by A again, the recorded A
    ' matches and the entry is dropped, leaving no parent change recorded.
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

      ' A newly attached parent has tracking started so its own later changes are recorded too.
      If tblUserField IsNot Nothing AndAlso Not tblUserField.ChangeTracker.ChangeTrackingEnabled Then
        tblUserField.StartTracking()
      End If
    End If
  End Sub


End Class

End Namespace
