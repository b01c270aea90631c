' Represents a user-group record with a Guid key, a description, an archive flag and two child
' collections, and records every change in an ObjectChangeTracker. Scalar setters save the old
' value in the tracker before assigning, and OnPropertyChanged then marks the record Modified. The
' child collections are created lazily. Their CollectionChanged fixups point each child back at
' this group, record additions and removals while tracking is on, and subscribe the child's
' HandleCascadeDelete to this tracker's ObjectStateChanging event. When the tracker moves to
' Deleted, both collections are cleared. Deserialization turns the fixups off through
' IsDeserializing and enables tracking once it finishes; Clone relies on that round trip.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace Models
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(Tortenix.DataObject.Models.tblUserGroupRight))>
<KnownType(GetType(Tortenix.DataObject.Models.tblUserRight))>
Public Class tblUserGroup
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged
    ''' <summary>
    ''' Key field; the UserGroup setter rejects changes once the record is tracked, unless it is in
    ''' the Added state.
    ''' </summary>
    Private _userGroup As Guid
    Private _userGroupDsc As String
    Private _archive As Boolean
    ''' <summary>
    ''' Stays Nothing until the getter first runs or the setter assigns it.
    ''' </summary>
    Private _tblUserGroupRights As TrackableCollection(Of tblUserGroupRight)
    Private _tblUserRights As TrackableCollection(Of tblUserRight)

    ''' <summary>
    ''' Each assignment goes through its property setter, so the change tracker is created on the
    ''' first one. The description goes from Nothing to "", which Object.Equals treats as a change,
    ''' so it is recorded. Archive = False equals the field default, so that setter does nothing.
    ''' </summary>
    Public Sub New()
        Me.UserGroup = Guid.NewGuid
        Me.UserGroupDsc = ""
        Me.Archive = False
    End Sub

    ''' <summary>
    ''' Exposes the description and the key to IRecordCard consumers.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return Me.UserGroupDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.UserGroup
        End Get
    End Property

    ''' <summary>
    ''' Returns the literal name of the key property.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "UserGroup"
        End Get
    End Property

    ''' <summary>
    ''' Goes through the Archive setter, so the original value is recorded and the state can become
    ''' Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Me.Archive
    End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAllAsDeleted()
    End Sub

    ''' <summary>
    ''' Returns the key field, the same value as RecordCardID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _userGroup
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "User Group"
    End Function

    ''' <summary>
    ''' Lists only the description and the archive flag; the key and both collections are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim res As New List(Of String)
        res.Add("UserGroupDsc")
        res.Add("Archive")
        Return res
    End Function

    ''' <summary>
    ''' Returns Nothing for every input, so no property name maps to a parent type here.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim Key As String = ForeignKeyPropertyName.ToLower
        'This routine returns Nothing if the Foreign Key Property Name suppled does not have a parent entity.
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Matches the exact runtime type, so a subclass of either child type falls to Else and returns
    ''' False. Adding goes through the collection, so the fixup handler sets the back-reference and
    ''' records the addition.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType()
            Case GetType(tblUserGroupRight) : Me.tblUserGroupRights.Add(DirectCast(Entity, tblUserGroupRight))
                Return True
            Case GetType(tblUserRight) : Me.tblUserRights.Add(DirectCast(Entity, tblUserRight))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Returns True for a matching type whether or not the item was in the collection, because the
    ''' result of Remove is not checked.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType()
            Case GetType(tblUserGroupRight) : Me.tblUserGroupRights.Remove(DirectCast(Entity, tblUserGroupRight))
                Return True
            Case GetType(tblUserRight) : Me.tblUserRights.Remove(DirectCast(Entity, tblUserRight))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Deep-copies the object by writing it through the DataContractSerializer and reading it back.
    ''' The ChangeTracker property is a DataMember, so the copy carries the tracker's state.
    ''' OnDeserializedMethod runs on the copy, so its tracking comes back enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim ser As DataContractSerializer = New DataContractSerializer(GetType(tblUserGroup))
        Using stream As IO.MemoryStream = New IO.MemoryStream()
            ser.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(ser.ReadObject(stream), tblUserGroup)
        End Using
    End Function

    <DataMember()>
    Public Property UserGroup() As Guid
        Get
            Return _userGroup
        End Get
        Set(value As Guid)
            ' The guard runs only when the value really differs. Setting the same Guid on a
            ' tracked record does not throw.
            If Not Object.Equals(_userGroup, value) Then
                If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'UserGroup' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _userGroup = value
                OnPropertyChanged("UserGroup")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property UserGroupDsc() As String
        Get
            Return _userGroupDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_userGroupDsc, value) Then
                ' The old value is saved before it is overwritten, and only when the new value
                ' differs, so assigning the same value again records nothing.
                ChangeTracker.RecordOriginalValue("UserGroupDsc", _userGroupDsc)
                _userGroupDsc = value
                OnPropertyChanged("UserGroupDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' Boolean comparison: setting True twice records one change.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblUserGroupRights() As TrackableCollection(Of tblUserGroupRight)
        Get
            ' Lazy creation also attaches the fixup handler, so items added before any setter call
            ' are still wired.
            If _tblUserGroupRights Is Nothing Then
                _tblUserGroupRights = New TrackableCollection(Of tblUserGroupRight)()
                AddHandler _tblUserGroupRights.CollectionChanged, AddressOf FixuptblUserGroupRights
            End If
            Return _tblUserGroupRights
        End Get
        Set(value As TrackableCollection(Of tblUserGroupRight))
            ' A whole collection can be swapped only while tracking is off. The fixup handler and
            ' every item's cascade-delete subscription move from the old collection to the new
            ' one, so each child is subscribed once. The setter does not set back-references or
            ' record additions for the new items.
            If Not Object.ReferenceEquals(_tblUserGroupRights, value) Then
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblUserGroupRights IsNot Nothing Then
                    RemoveHandler _tblUserGroupRights.CollectionChanged, AddressOf FixuptblUserGroupRights
                    For Each item In _tblUserGroupRights
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                _tblUserGroupRights = value
                If _tblUserGroupRights IsNot Nothing Then
                    AddHandler _tblUserGroupRights.CollectionChanged, AddressOf FixuptblUserGroupRights
                    For Each item In _tblUserGroupRights
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                ' Only raises the event; a swapped collection does not mark the record Modified.
                OnNavigationPropertyChanged("tblUserGroupRights")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property tblUserRights() As TrackableCollection(Of tblUserRight)
        Get
            If _tblUserRights Is Nothing Then
                _tblUserRights = New TrackableCollection(Of tblUserRight)()
                AddHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
            End If
            Return _tblUserRights
        End Get
        Set(value As TrackableCollection(Of tblUserRight))
            ' Same swap rules as the tblUserGroupRights setter.
            If Not Object.ReferenceEquals(_tblUserRights, value) Then
                If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblUserRights IsNot Nothing Then
                    RemoveHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
                    For Each item In _tblUserRights
                        RemoveHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                _tblUserRights = value
                If _tblUserRights IsNot Nothing Then
                    AddHandler _tblUserRights.CollectionChanged, AddressOf FixuptblUserRights
                    For Each item In _tblUserRights
                        AddHandler ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
                    Next
                End If
                OnNavigationPropertyChanged("tblUserRights")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unchanged becomes Modified. Added and Deleted are kept, so an edit never overwrites those
    ''' states.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raised by both notification helpers for scalar and navigation properties alike.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker _
    Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first access, so code that reads ChangeTracker never sees Nothing.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Only this entity's own handler moves to the new tracker. Cascade-delete handlers
            ' that the fixups attached stay on the previous tracker.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Only a move to Deleted clears the children; other state changes are ignored.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' True between OnDeserializing and OnDeserialized; the fixup handlers check it.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        Me.IsDeserializing = False
        ' Tracking turns on only after all members are restored, so restored values are not
        ' recorded as changes. It also means both collection setters throw from then on.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clears through the collections, so any change notifications they raise reach the fixup
    ''' handlers.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblUserGroupRights.Clear()
        Me.tblUserRights.Clear()

    End Sub
    Private Sub FixuptblUserGroupRights(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' While the serializer fills the collections, back-references and tracking records are
        ' left alone.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblUserGroupRight In e.NewItems
                ' Keeps the child's parent reference in step with membership in this collection.
                item.tblUserGroup = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    ' A child added to a tracked parent is also put under tracking before the
                    ' addition is recorded.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserGroupRights", item)
                End If
                ' Subscribed whether or not tracking is on, so a later change of this record's
                ' state still reaches the child.
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblUserGroupRight In e.OldItems
                ' Cleared only if the child still points here, so a child already moved to another
                ' group keeps its new parent.
                If Object.ReferenceEquals(item.tblUserGroup, Me) Then
                    item.tblUserGroup = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserGroupRights", item)
                End If
                ' Detaches the child so it no longer hears this record's state changes.
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same fixup steps as FixuptblUserGroupRights, applied to tblUserRights and recorded under
    ''' that property name.
    ''' </summary>
    Private Sub FixuptblUserRights(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblUserRight In e.NewItems
                item.tblUserGroup = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblUserRights", item)
                End If
                AddHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblUserRight In e.OldItems
                If Object.ReferenceEquals(item.tblUserGroup, Me) Then
                    item.tblUserGroup = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblUserRights", item)
                End If
                RemoveHandler Me.ChangeTracker.ObjectStateChanging, AddressOf item.HandleCascadeDelete
            Next
        End If

    End Sub
End Class
End Namespace
