' Stores one integer value of a user-defined field as a self-tracking entity, keyed by a Guid and
' linked to a parent tblUserField through the UserField foreign key. Each primitive setter passes
' the old value to the ChangeTracker, then calls OnPropertyChanged, which marks the row Modified
' and raises PropertyChanged. Assigning the tblUserField navigation runs FixuptblUserField, which
' moves this row between the parents' tblUserDataInts collections, copies the parent's key into
' UserField and records the previous parent. While a serialized copy is read back, the
' IsDeserializing flag holds that fixup off; Clone depends on that round trip.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference preserves object identity, so the parent's tblUserDataInts collection can refer
    ''' back to this row without an endless graph. KnownType lets the serializer accept the
    ''' tblUserField held in the navigation property.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblUserField))> _
    Public Class tblUserDataInt
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userDataInt
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Data Int"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("UserField")
            properties.Add("KeyValue")
            properties.Add("UserData")
            Return properties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The match ignores case because of ToLower, so "UserField" and "USERFIELD" both give
            ' tblUserField; any other name gives Nothing.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "userfield"
                    Return GetType(tblUserField)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserDataInts"
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Deep copy by a DataContract round trip through memory. ChangeTracker and
            ' tblUserField are data members, so the copy has its own tracker and its own copy of
            ' the related parent, and OnDeserializedMethod leaves tracking on in the copy.
            Dim serializer As New DataContractSerializer(GetType(tblUserDataInt))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblUserDataInt)
            End Using
        End Function

        ' Primitive properties
        <DataMember()> _
        Public Property UserDataInt() As System.Guid
            Get
                Return _userDataInt
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userDataInt, value) Then
                    ' Key guard: a tracked row that is Unchanged or Modified throws here. An
                    ' untracked row, or one in the Added state, takes the new Guid.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserDataInt' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userDataInt = value
                    OnPropertyChanged("UserDataInt")
                End If
            End Set
        End Property
        Private _userDataInt As System.Guid

        <DataMember()> _
        Public Property UserField() As System.Guid
            Get
                Return _userField
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userField, value) Then
                    ChangeTracker.RecordOriginalValue("UserField", _userField)
                    If Not IsDeserializing Then
                        ' If a loaded parent's key differs from the new value, the parent no
                        ' longer matches, so the navigation is cleared, and the fixup drops this
                        ' row from that parent's collection. When the fixup itself copies the
                        ' parent's key in, the two values agree, so the setters don't call each
                        ' other in a loop.
                        If Me.tblUserField IsNot Nothing AndAlso Not Object.Equals(Me.tblUserField.UserField, value) Then
                            Me.tblUserField = Nothing
                        End If
                    End If
                    _userField = value
                    OnPropertyChanged("UserField")
                End If
            End Set
        End Property
        Private _userField As System.Guid

        <DataMember()> _
        Public Property KeyValue() As System.Guid
            Get
                Return _keyValue
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_keyValue, value) Then
                    ChangeTracker.RecordOriginalValue("KeyValue", _keyValue)
                    _keyValue = value
                    OnPropertyChanged("KeyValue")
                End If
            End Set
        End Property
        Private _keyValue As System.Guid

        <DataMember()> _
        Public Property UserData() As Integer
            Get
                Return _userData
            End Get
            Set(ByVal value As Integer)
                If Not Object.Equals(_userData, value) Then
                    ChangeTracker.RecordOriginalValue("UserData", _userData)
                    _userData = value
                    OnPropertyChanged("UserData")
                End If
            End Set
        End Property
        Private _userData As Integer

        ' Navigation properties
        <DataMember()> _
        Public Property tblUserField() As tblUserField
            Get
                Return _tblUserField
            End Get
            Set(ByVal value As tblUserField)
                ' The check compares references: assigning the same parent instance again does
                ' nothing, but a different instance with an equal key still runs the fixup.
                If Not Object.ReferenceEquals(_tblUserField, value) Then
                    Dim previousValue As tblUserField = _tblUserField
                    _tblUserField = value
                    ' The field must be set before the fixup runs, because FixuptblUserField reads
                    ' the new parent from Me.tblUserField and receives only the old one.
                    FixuptblUserField(previousValue)
                    OnNavigationPropertyChanged("tblUserField")
                End If
            End Set
        End Property
        Private _tblUserField As tblUserField

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Any state other than Added or Deleted becomes Modified, so a new or deleted row
            ' keeps its state when edited.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The old tracker is unhooked first so its state changes can no longer clear this
                ' row's navigation. Assigning Nothing makes the next read of ChangeTracker create
                ' a fresh tracker.
                If Not _changeTracker Is Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If Not _changeTracker Is Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' Dropping the parent link on Deleted also takes this row out of the parent's
            ' collection, through the fixup.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' When hooked to another object's ObjectStateChanging event, a move of that object to
        ''' Deleted calls MarkAsDeleted on this row, so the deletion cascades.
        ''' </summary>
        Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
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

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Switching tracking on after reading back means a deserialized row, including a Clone
            ' copy, enforces the key guard and does the original-value bookkeeping in the fixup.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Assigning Nothing goes through the navigation setter, so the old parent is still
            ' detached. UserField keeps that parent's key.
            Me.tblUserField = Nothing
        End Sub

        Private Sub FixuptblUserField(ByVal previousValue As tblUserField)
            ' While members are being read back, the parent's collection and the original-values
            ' record are left untouched.
            If IsDeserializing Then
                Return
            End If

            If Not previousValue Is Nothing AndAlso previousValue.tblUserDataInts.Contains(Me) Then
                previousValue.tblUserDataInts.Remove(Me)
            End If

            If Me.tblUserField IsNot Nothing Then
                If Not Me.tblUserField.tblUserDataInts.Contains(Me) Then
                    Me.tblUserField.tblUserDataInts.Add(Me)
                End If
                Me.UserField = Me.tblUserField.UserField
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Is compares references. If the recorded original is the parent now assigned, the
                ' change has been undone and the entry is removed; otherwise the previous parent
                ' goes to RecordOriginalValue. Example: going from A to B hands A over, and going
                ' back to A while the entry holds A removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserField") AndAlso Me.tblUserField Is ChangeTracker.OriginalValues("tblUserField") Then
                    ChangeTracker.OriginalValues.Remove("tblUserField")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
                End If
                ' A newly linked parent whose tracker is off is passed to StartTracking, so a
                ' tracked row is not tied to an untracked parent.
                If Not Me.tblUserField Is Nothing AndAlso Not Me.tblUserField.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblUserField.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
