' Stores one nullable date value of a user-defined field as a self-tracking entity, keyed by a
' Guid and tied to a parent tblUserField through the UserField foreign key. Primitive setters hand
' the prior value to the ChangeTracker, then call OnPropertyChanged, which marks the row Modified
' unless it is Added or Deleted and raises PropertyChanged. Assigning the tblUserField navigation
' triggers FixuptblUserField, which moves the row between parents' tblUserDataSmallDateTimes
' collections, copies the parent's key into UserField and records the former parent as an original
' value. The OnDeserializing and OnDeserialized callbacks bracket reading a serialized copy with
' the IsDeserializing flag so the fixup stays idle during Clone and other read-backs.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference keeps one object per instance when serializing, so the parent's collection
    ''' pointing back at this row is not duplicated. KnownType permits the tblUserField navigation
    ''' value.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblUserField))> _
    Public Class tblUserDataSmallDateTime
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userDataSmallDateTime
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Data Small Date Time"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("UserField")
            properties.Add("KeyValue")
            properties.Add("UserData")
            Return properties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' ToLower makes the lookup case-insensitive: "UserField" in any casing maps to
            ' tblUserField, and other names return Nothing.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "userfield"
                    Return GetType(tblUserField)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserDataSmallDateTimes"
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
            ' The copy is made by writing this row to memory and reading it back. Because the
            ' tracker and the linked tblUserField are data members, the clone has its own tracker
            ' and parent, and tracking is on afterwards.
            Dim serializer As New DataContractSerializer(GetType(tblUserDataSmallDateTime))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblUserDataSmallDateTime)
            End Using
        End Function

        ' Primitive properties
        <DataMember()> _
        Public Property UserDataSmallDateTime() As System.Guid
            Get
                Return _userDataSmallDateTime
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userDataSmallDateTime, value) Then
                    ' Changing the key is refused for a tracked row unless it is Added; for
                    ' example, a tracked Unchanged row throws, while an untracked one accepts the
                    ' Guid.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserDataSmallDateTime' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userDataSmallDateTime = value
                    OnPropertyChanged("UserDataSmallDateTime")
                End If
            End Set
        End Property
        Private _userDataSmallDateTime As System.Guid

        <DataMember()> _
        Public Property UserField() As System.Guid
            Get
                Return _userField
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_userField, value) Then
                    ChangeTracker.RecordOriginalValue("UserField", _userField)
                    If Not IsDeserializing Then
                        ' A loaded parent with a different key no longer fits the new value, so it
                        ' is unlinked, and the fixup removes this row from that parent's
                        ' collection. The fixup's own copy of the parent's key matches, so nothing
                        ' is unlinked and the two setters do not loop.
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
        Public Property UserData() As Nullable(Of Date)
            Get
                Return _userData
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Object.Equals boxes the Nullable values. Nothing over Nothing is no change,
                ' while Nothing to a date, or a date to Nothing, is a change. Two dates are
                ' compared by ticks only, so the same instant with a different Kind counts as
                ' unchanged.
                If Not Object.Equals(_userData, value) Then
                    ChangeTracker.RecordOriginalValue("UserData", _userData)
                    _userData = value
                    OnPropertyChanged("UserData")
                End If
            End Set
        End Property
        Private _userData As Nullable(Of Date)

        ' Navigation properties
        <DataMember()> _
        Public Property tblUserField() As tblUserField
            Get
                Return _tblUserField
            End Get
            Set(ByVal value As tblUserField)
                ' Reference comparison: reassigning the same parent object does nothing, but any
                ' other instance, even one with an equal key, runs the fixup.
                If Not Object.ReferenceEquals(_tblUserField, value) Then
                    Dim previousValue As tblUserField = _tblUserField
                    _tblUserField = value
                    ' The field is written before the fixup because FixuptblUserField reads the
                    ' new parent from the property and receives only the old one.
                    FixuptblUserField(previousValue)
                    OnNavigationPropertyChanged("tblUserField")
                End If
            End Set
        End Property
        Private _tblUserField As tblUserField

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Added and Deleted rows keep their state when edited; all other states become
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
                ' The handler is removed from the old tracker so it can no longer clear this row's
                ' navigation. After Nothing is assigned, the next read creates a new tracker.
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
            ' Clearing the navigation on Deleted detaches this row from its parent's collection
            ' through the fixup.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Hooked to another object's ObjectStateChanging event, this handler makes that object's
        ''' move to Deleted call MarkAsDeleted on this row as well.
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
            ' Enabling tracking after every read-back makes a Clone copy enforce the key guard and
            ' run the original-value part of the fixup.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Going through the setter runs the fixup, so the old parent loses this row; UserField
            ' keeps the old key.
            Me.tblUserField = Nothing
        End Sub

        Private Sub FixuptblUserField(ByVal previousValue As tblUserField)
            ' During deserialization the fixup returns at once, leaving collections and original
            ' values alone while the serializer fills in members.
            If IsDeserializing Then
                Return
            End If

            ' Contains checks keep the step from failing or repeating when the old parent's
            ' collection no longer lists this row.
            If Not previousValue Is Nothing AndAlso previousValue.tblUserDataSmallDateTimes.Contains(Me) Then
                previousValue.tblUserDataSmallDateTimes.Remove(Me)
            End If

            If Me.tblUserField IsNot Nothing Then
                If Not Me.tblUserField.tblUserDataSmallDateTimes.Contains(Me) Then
                    Me.tblUserField.tblUserDataSmallDateTimes.Add(Me)
                End If
                Me.UserField = Me.tblUserField.UserField
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Is compares references. If the stored original is the parent just assigned, the
                ' link is back where it started and the entry is removed; otherwise previousValue
                ' is passed to RecordOriginalValue. Example: A to B passes A on, and B back to A,
                ' with A stored, removes it.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserField") AndAlso Me.tblUserField Is ChangeTracker.OriginalValues("tblUserField") Then
                    ChangeTracker.OriginalValues.Remove("tblUserField")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
                End If
                ' A parent linked to a tracked row is started with StartTracking if its own
                ' tracking is off.
                If Not Me.tblUserField Is Nothing AndAlso Not Me.tblUserField.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblUserField.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
