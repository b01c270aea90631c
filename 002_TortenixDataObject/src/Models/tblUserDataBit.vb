' Holds one Boolean user value for a user field: a Guid key, the Guid of its tblUserField parent,
' a Guid key value and the flag. The parent is held twice, as the UserField Guid and as the
' tblUserField reference, and the two setters keep them consistent. Setting the reference copies
' the parent's key into UserField, and setting UserField to a different Guid drops a reference
' that no longer matches. FixuptblUserField also keeps the parent's tblUserDataBits collection and
' the tracker's original value for the reference in step. IsDeserializing switches this fixup off
' while the serializer is filling members.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' KnownType registers tblUserField with DataContractSerializer, which meets that type through
    ''' the tblUserField navigation property.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblUserField))>
    <Serializable()>
    Public Class tblUserDataBit
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

#Region "Primitive Properties"

        <DataMember()>
        Public Property UserDataBit() As Guid
            Get
                Return _userDataBit
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_userDataBit, value) Then
                    ' Same key rule as the other columns' entities: once tracking is on, only an
                    ' Added entity may take a new key; any other state throws before anything is
                    ' stored.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'UserDataBit' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userDataBit = value
                    OnPropertyChanged("UserDataBit")
                End If
            End Set
        End Property
        Private _userDataBit As Guid

        <DataMember()>
        Public Property UserField() As Guid
            Get
                Return _userField
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_userField, value) Then
                    ' The original value is recorded first, before the reference may be dropped
                    ' below.
                    ChangeTracker.RecordOriginalValue("UserField", _userField)
                    ' DataContractSerializer fills DataMember properties through their setters, so
                    ' this setter also runs while an object is read. During that time, the
                    ' reference is kept even if its key differs, so members arriving from the
                    ' stream do not clear each other.
                    If Not IsDeserializing Then
                        ' Example: the reference points to a parent whose UserField is G1. Setting
                        ' G2 sets tblUserField to Nothing, which runs FixuptblUserField and
                        ' removes this entity from that parent's tblUserDataBits; setting G1 again
                        ' keeps the reference. With no reference loaded, nothing is dropped.
                        If Me.tblUserField IsNot Nothing AndAlso Not Equals(Me.tblUserField.UserField, value) Then
                            Me.tblUserField = Nothing
                        End If
                    End If
                    _userField = value
                    OnPropertyChanged("UserField")
                End If
            End Set
        End Property
        Private _userField As Guid

        <DataMember()>
        Public Property KeyValue() As Guid
            Get
                Return _keyValue
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_keyValue, value) Then
                    ChangeTracker.RecordOriginalValue("KeyValue", _keyValue)
                    _keyValue = value
                    OnPropertyChanged("KeyValue")
                End If
            End Set
        End Property
        Private _keyValue As Guid

        <DataMember()>
        Public Property UserData() As Boolean
            Get
                Return _userData
            End Get
            Set(ByVal value As Boolean)
                If Not Equals(_userData, value) Then
                    ChangeTracker.RecordOriginalValue("UserData", _userData)
                    _userData = value
                    OnPropertyChanged("UserData")
                End If
            End Set
        End Property
        Private _userData As Boolean

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblUserField() As tblUserField
            Get
                Return _tblUserField
            End Get
            Set(ByVal value As tblUserField)
                ' Uses a reference comparison, so assigning the same parent object again does no
                ' fixup and raises no event.
                If Not ReferenceEquals(_tblUserField, value) Then
                    Dim previousValue = _tblUserField
                    ' The field is set first because FixuptblUserField reads the new parent
                    ' through the property and then writes its key into UserField, whose setter
                    ' keeps the reference only when that key matches.
                    _tblUserField = value
                    FixuptblUserField(previousValue)
                    OnNavigationPropertyChanged("tblUserField")
                End If
            End Set
        End Property
        Private _tblUserField As tblUserField

#End Region

#Region "Change Tracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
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
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' A move to Deleted clears tblUserField, which detaches this entity from its parent's
        ''' collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
        ''' <summary>
        ''' The signature matches ObjectStateChanging, so it can be attached to another entity's
        ''' tracker. When that tracker reports Deleted, this entity calls MarkAsDeleted on itself;
        ''' other states do nothing.
        ''' </summary>
        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.MarkAsDeleted()
            End If
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblUserField(previousValue As tblUserField)
            ' Skipped during deserialization, so collections and original values are not changed
            ' while the graph is half built.
            If Me.IsDeserializing Then
                Return
            End If

            ' The Contains checks keep a repeated call from removing twice or adding this entity
            ' twice to a collection.
            If previousValue IsNot Nothing AndAlso previousValue.tblUserDataBits.Contains(Me) Then
                previousValue.tblUserDataBits.Remove(Me)
            End If

            If tblUserField IsNot Nothing Then
                If Not tblUserField.tblUserDataBits.Contains(Me) Then
                    tblUserField.tblUserDataBits.Add(Me)
                End If
                ' The parent's key is copied into UserField. Setting the reference to Nothing
                ' skips this, so UserField keeps the old parent's Guid.
                Me.UserField = tblUserField.UserField
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Is compares references. Example: an entity with parent A and no entry yet is set
                ' to B, so A is recorded as the original. Setting A again finds A stored, so the
                ' entry is removed and the reference counts as unchanged again. With tracking off,
                ' nothing is recorded here.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserField") AndAlso ChangeTracker.OriginalValues("tblUserField") Is tblUserField Then
                    ChangeTracker.OriginalValues.Remove("tblUserField")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
                End If
                ' A newly attached parent whose tracking is off has StartTracking called on it.
                If tblUserField IsNot Nothing AndAlso Not tblUserField.ChangeTracker.ChangeTrackingEnabled Then
                    tblUserField.StartTracking()
                End If
            End If
        End Sub


#End Region

#Region "Methods"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.UserDataBit
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Data Bit"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim ValidProperties As New List(Of String)
            ValidProperties.Add("UserField")
            ValidProperties.Add("KeyValue")
            ValidProperties.Add("UserData")
            Return ValidProperties
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropName As String = ForeignKeyPropertyName.ToLower
            ' Matching is case-insensitive through ToLower: "UserField" and "USERFIELD" both give
            ' tblUserField, and any other name gives Nothing.
            Select Case PropName
                Case "userfield"
                    Return GetType(tblUserField)
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Names the parent's collection property that holds these entities, the same
        ''' tblUserDataBits the fixup updates.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserDataBits"
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ParentEntityName As Type = Entity.GetType


            Return False
        End Function

#End Region

        ''' <summary>
        ''' Makes a round trip through DataContractSerializer. The loaded tblUserField is a
        ''' DataMember and travels in the stream too, and fixup stays off while the copy is read.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim Serializer As New Runtime.Serialization.DataContractSerializer(GetType(tblUserDataBit))

            Using Stream As New System.IO.MemoryStream
                Serializer.WriteObject(Stream, Me)
                Stream.Position = 0
                Return DirectCast(Serializer.ReadObject(Stream), tblUserDataBit)
            End Using

        End Function

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Runs on a move to Deleted. Setting the reference to Nothing runs FixuptblUserField,
        ''' which removes this entity from the parent's tblUserDataBits, while UserField keeps the
        ''' old parent's Guid.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblUserField = Nothing
        End Sub

    End Class

End Namespace
