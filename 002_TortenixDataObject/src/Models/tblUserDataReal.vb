' Stores one single-precision value of a user-defined field as a self-tracking entity, keyed by a
' Guid and linked to a parent tblUserField through the UserField foreign key. Each primitive
' setter records the old value with the ChangeTracker before overwriting it, then calls
' OnPropertyChanged to mark the row Modified and raise PropertyChanged. Setting the tblUserField
' navigation calls FixuptblUserField, which keeps the parents' tblUserDataReals collections, the
' UserField key and the recorded original parent in step. That fixup is suspended between the
' OnDeserializing and OnDeserialized callbacks, so a serialized copy, such as the one Clone makes,
' is read back without it.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' With IsReference, a row referenced both directly and from its parent's tblUserDataReals
    ''' collection is written once and read back as one object. KnownType admits tblUserField in the
    ''' navigation.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblUserField))> _
    Public Class tblUserDataReal
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userDataReal
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Data Real"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("UserField")
            properties.Add("KeyValue")
            properties.Add("UserData")
            Return properties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Case-insensitive through ToLower: "userField" yields tblUserField, and any other
            ' foreign-key name returns Nothing.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "userfield"
                    Return GetType(tblUserField)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserDataReals"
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
            ' Serializing and reading back copies every data member, including the tracker and the
            ' linked tblUserField, so the result shares no objects with this row. Tracking is on
            ' in the copy after OnDeserializedMethod.
            Dim serializer As New DataContractSerializer(GetType(tblUserDataReal))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblUserDataReal)
            End Using
        End Function

        ' Primitive properties
        <DataMember()> _
        Public Property UserDataReal() As System.Guid
            Get
                Return _userDataReal
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userDataReal, value) Then
                    ' The key can change only while tracking is off or the row is Added; for
                    ' example, a tracked Unchanged row throws here.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserDataReal' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userDataReal = value
                    OnPropertyChanged("UserDataReal")
                End If
            End Set
        End Property
        Private _userDataReal As System.Guid

        <DataMember()> _
        Public Property UserField() As System.Guid
            Get
                Return _userField
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userField, value) Then
                    ChangeTracker.RecordOriginalValue("UserField", _userField)
                    If Not IsDeserializing Then
                        ' A parent whose key no longer equals the new value is unlinked, which
                        ' removes this row from its collection through the fixup. When the fixup
                        ' assigns the parent's own key, the keys match and nothing is unlinked, so
                        ' the setters do not recurse.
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
        Public Property UserData() As Single
            Get
                Return _userData
            End Get
            Set(ByVal value As Single)
                ' Object.Equals compares boxed Singles with Single.Equals. Assigning NaN over NaN
                ' counts as no change, and so does -0 over 0, so neither is recorded nor raises an
                ' event.
                If Not Object.Equals(_userData, value) Then
                    ChangeTracker.RecordOriginalValue("UserData", _userData)
                    _userData = value
                    OnPropertyChanged("UserData")
                End If
            End Set
        End Property
        Private _userData As Single

        ' Navigation properties
        <DataMember()> _
        Public Property tblUserField() As tblUserField
            Get
                Return _tblUserField
            End Get
            Set(ByVal value As tblUserField)
                ' A different instance with the same key is still a change, because the comparison
                ' is by reference.
                If Not Object.ReferenceEquals(_tblUserField, value) Then
                    Dim previousValue As tblUserField = _tblUserField
                    _tblUserField = value
                    ' The new parent is stored before the fixup so the fixup can read it from the
                    ' property while receiving the old one as its argument.
                    FixuptblUserField(previousValue)
                    OnNavigationPropertyChanged("tblUserField")
                End If
            End Set
        End Property
        Private _tblUserField As tblUserField

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Rows in the Added or Deleted state keep that state; every other state becomes
            ' Modified.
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
                ' Detaching the handler from the outgoing tracker stops it from clearing this
                ' row's navigation later. A Nothing assignment leaves the next read to create a
                ' new tracker.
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
            ' On a move to Deleted, the navigation is cleared so the fixup removes this row from
            ' its parent's collection.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Once hooked to another object's ObjectStateChanging event, that object's move to Deleted
        ''' makes this row call MarkAsDeleted too.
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
            ' Tracking is turned on after every read-back, so copies made by Clone enforce the key
            ' guard and run the original-value steps of the fixup.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Clearing goes through the setter so the fixup runs; UserField still holds the former
            ' parent's key afterwards.
            Me.tblUserField = Nothing
        End Sub

        Private Sub FixuptblUserField(ByVal previousValue As tblUserField)
            ' The fixup is skipped during deserialization so the collections and original values
            ' are not changed while members arrive one at a time.
            If IsDeserializing Then
                Return
            End If

            If Not previousValue Is Nothing AndAlso previousValue.tblUserDataReals.Contains(Me) Then
                previousValue.tblUserDataReals.Remove(Me)
            End If

            If Me.tblUserField IsNot Nothing Then
                If Not Me.tblUserField.tblUserDataReals.Contains(Me) Then
                    Me.tblUserField.tblUserDataReals.Add(Me)
                End If
                Me.UserField = Me.tblUserField.UserField
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Is compares references. If the recorded original is the parent now assigned, the
                ' link has been reverted and the entry is removed; otherwise previousValue goes to
                ' RecordOriginalValue. Example: A to B passes A on, and B back to A, with A
                ' recorded, removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserField") AndAlso Me.tblUserField Is ChangeTracker.OriginalValues("tblUserField") Then
                    ChangeTracker.OriginalValues.Remove("tblUserField")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
                End If
                ' A linked parent that is not yet tracking is started with StartTracking, so both
                ' ends of the link are tracked.
                If Not Me.tblUserField Is Nothing AndAlso Not Me.tblUserField.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblUserField.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
