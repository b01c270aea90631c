' Represents one item of a user field's value list as a self-tracking entity with three scalar
' properties, a parent tblUserField reference and a child collection of tblUserDataValueList. Each
' scalar setter skips unchanged values, records the old value in the ChangeTracker and calls
' OnPropertyChanged, which moves an unchanged object to Modified. The navigation setters and the
' collection's CollectionChanged handler keep both ends of each relationship in step, copy the
' parent's key into UserField and wire cascade-delete handlers between trackers. While
' IsDeserializing is set these fixups are skipped, and tracking is switched on once
' deserialization ends.
Imports System, System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Namespace Models
<Serializable()>
<DataContract(IsReference:=True), KnownType(GetType(tblUserDataValueList)), KnownType(GetType(tblUserField))>
Public Class tblUserFieldValueListItem
Implements IObjectWithChangeTracker, INotifyPropertyChanged

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The entity's identity is the primary-key field, not the UserField foreign key.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _userFieldValueListItemID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "User Field Value List Item"
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("UserField")
        properties.Add("DisplayText")
        Return properties
    End Function

    ''' <summary>
    ''' The name is lowered first, so "UserField" and "USERFIELD" both yield tblUserField; any other
    ''' name gives Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "userfield"
                Return GetType(tblUserField)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblUserFieldValueListItems"
    End Function

    ''' <summary>
    ''' The type test is exact, so a subclass of tblUserDataValueList returns False; adding to the
    ''' collection triggers FixuptblUserDataValueLists, which sets the child's back reference.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblUserDataValueList) Then
            tblUserDataValueLists.Add(CType(Entity, tblUserDataValueList))
            Return True
        Else
            Return False
        End If
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        If entityType = GetType(tblUserDataValueList) Then
            tblUserDataValueLists.Remove(CType(Entity, tblUserDataValueList))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies by writing this object to a memory stream and reading it back; because navigation
    ''' properties are data members and the contract keeps references, related entities reachable
    ''' from here are copied too, and OnDeserializedMethod returns the copy with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblUserFieldValueListItem))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblUserFieldValueListItem)
        End Using
    End Function

#Region "Scalar Properties"

    Private _userFieldValueListItemID As Guid
    <DataMember()>
    Public Property UserFieldValueListItemID() As Guid
        Get
            Return _userFieldValueListItemID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_userFieldValueListItemID, value) Then
                ' Key changes are allowed only while tracking is off or the object is still Added,
                ' and no original value is recorded for the key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'UserFieldValueListItemID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _userFieldValueListItemID = value
                OnPropertyChanged("UserFieldValueListItemID")
            End If
        End Set
    End Property


    Private _userField As Guid
    <DataMember()>
    Public Property UserField() As Guid
        Get
            Return _userField
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_userField, value) Then
                ChangeTracker.RecordOriginalValue("UserField", _userField)
                ' During deserialization the navigation reference may not be in place yet, so it
                ' must not be cleared here.
                If Not IsDeserializing Then
                    ' A foreign key that no longer matches the attached parent's key detaches the
                    ' parent; setting tblUserField to Nothing runs FixuptblUserField, which
                    ' removes this item from that parent's collection.
                    If tblUserField IsNot Nothing AndAlso Not Object.Equals(tblUserField.UserField, value) Then
                        tblUserField = Nothing
                    End If
                End If
                _userField = value
                OnPropertyChanged("UserField")
            End If
        End Set
    End Property


    Private _displayText As String
    <DataMember()>
    Public Property DisplayText() As String
        Get
            Return _displayText
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_displayText, value) Then
                ChangeTracker.RecordOriginalValue("DisplayText", _displayText)
                _displayText = value
                OnPropertyChanged("DisplayText")
            End If
        End Set
    End Property


#End Region

#Region "Navigation Properties"

    Private _tblUserDataValueLists As TrackableCollection(Of tblUserDataValueList)
    <DataMember()>
    Public Property tblUserDataValueLists() As TrackableCollection(Of tblUserDataValueList)
        Get
            ' Created on first read, so the getter never returns Nothing, and hooked to the fixup
            ' handler at once so later adds and removes are mirrored.
            If _tblUserDataValueLists Is Nothing Then
                _tblUserDataValueLists = New TrackableCollection(Of tblUserDataValueList)()
                AddHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
            End If
            Return _tblUserDataValueLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblUserDataValueList))
            If Not Object.ReferenceEquals(_tblUserDataValueLists, value) Then
                ' Replacing the whole collection is allowed only while tracking is off, because
                ' this setter writes no addition or removal records.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' Cascade-delete subscriptions move with the collection, so deleting this object
                ' marks only the current collection's items deleted.
                If _tblUserDataValueLists IsNot Nothing Then
                    RemoveHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
                    For Each item In _tblUserDataValueLists
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                _tblUserDataValueLists = value
                If _tblUserDataValueLists IsNot Nothing Then
                    AddHandler _tblUserDataValueLists.CollectionChanged, AddressOf FixuptblUserDataValueLists
                    For Each item In _tblUserDataValueLists
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                OnNavigationPropertyChanged("tblUserDataValueLists")
            End If
        End Set
    End Property


    Private _tblUserField As tblUserField
    <DataMember()>
    Public Property tblUserField() As tblUserField
        Get
            Return _tblUserField
        End Get
        Set(ByVal value As tblUserField)
            If Not Object.ReferenceEquals(_tblUserField, value) Then
                Dim previousValue As tblUserField = _tblUserField
                _tblUserField = value
                FixuptblUserField(previousValue)
                OnNavigationPropertyChanged("tblUserField")
            End If
        End Set
    End Property


#End Region

#Region "Change Tracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted states are kept; any other state becomes Modified on the first real
        ' change.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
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
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is removed from the old tracker before the new one is subscribed, so a
            ' replaced tracker no longer calls back into this object.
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
    ''' When this object is about to become Deleted, its relationships are cut so the parent and
    ''' children drop their references to it.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Meant to be attached to another entity's ObjectStateChanging event, as this class does for
    ''' its children; when that entity moves to Deleted, this object is marked deleted too.
    ''' </summary>
    Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

#End Region

#Region "Deserialize Event Handlers & IsDeserializing"

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Set before any data member is assigned, so setters and fixups skip relationship work
        ' while the object is only partly filled.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only after all members are in place, so values loaded by deserialization
        ' are not recorded as changes.
        ChangeTracker.ChangeTrackingEnabled = True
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

#End Region

#Region "Clear Navigation Properties"

    ''' <summary>
    ''' Both steps go through the normal fixups, so the parent's collection and each child's back
    ''' reference stop pointing at this object.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblUserDataValueLists.Clear()
        Me.tblUserField = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    Private Sub FixuptblUserField(ByVal previousValue As tblUserField)
        If IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblUserFieldValueListItems.Contains(Me) Then
            previousValue.tblUserFieldValueListItems.Remove(Me)
        End If

        If tblUserField IsNot Nothing Then
            If Not tblUserField.tblUserFieldValueListItems.Contains(Me) Then
                tblUserField.tblUserFieldValueListItems.Add(Me)
            End If

            ' Copies the parent's key into the foreign key; the UserField setter then finds
            ' tblUserField.UserField equal to the new value and keeps the parent attached, so this
            ' does not loop.
            UserField = tblUserField.UserField
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original parent is the new one, the reference has been set back and
            ' the entry is dropped; otherwise the previous parent is recorded. For example, if
            ' moving from parent A to B stored A, moving back to A removes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblUserField") _
                AndAlso ChangeTracker.OriginalValues("tblUserField") Is tblUserField Then
                ChangeTracker.OriginalValues.Remove("tblUserField")
            Else
                ChangeTracker.RecordOriginalValue("tblUserField", previousValue)
            End If
            If tblUserField IsNot Nothing AndAlso Not tblUserField.ChangeTracker.ChangeTrackingEnabled Then
                tblUserField.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblUserDataValueLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Exit Sub
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblUserDataValueList In e.NewItems
                item.tblUserFieldValueListItem = Me
                ' Additions are recorded only while this object is tracked, and an untracked child
                ' is started first so its own changes are recorded from then on.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblUserDataValueLists", item)
                End If
                AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblUserDataValueList In e.OldItems
                ' The back reference is cleared only if it still points here, so a child already
                ' moved to another parent keeps its new one.
                If ReferenceEquals(item.tblUserFieldValueListItem, Me) Then
                    item.tblUserFieldValueListItem = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblUserDataValueLists", item)
                End If
                RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
