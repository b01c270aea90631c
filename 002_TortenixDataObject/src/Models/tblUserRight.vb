' Models a user's access right as a change-tracked entity, keyed by UserRight and tied to two
' parents: a tblUser through UserID and a tblUserGroup through UserGroup. Each foreign-key setter
' records the old value, drops a navigation whose parent no longer matches, and marks the row
' Modified through OnPropertyChanged. Each navigation setter runs its own fix-up. The fix-up moves
' this row between that parent type's tblUserRights collections, copies the parent key back into
' the foreign key, and records the old navigation. Deserialization suspends the fix-ups through
' IsDeserializing, then enables tracking, and a move to Deleted clears both navigations.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Diagnostics.CodeAnalysis

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblUserGroup))>
    <KnownType(GetType(tblUser))>
    Public Class tblUserRight
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        <DataMember()>
        Public Property UserID As Global.System.Guid
            Get
                Return _userID
            End Get
            Set
                ' Object.Equals compares the boxed Guids by value, so setting the same UserID
                ' records nothing and raises nothing.
                If Not Object.Equals(_userID, value) Then
                    ChangeTracker.RecordOriginalValue("UserID", _userID)
                    ' A user whose UserID differs from the new value is detached here, and
                    ' FixuptblUser takes this row out of that user's tblUserRights. This does not
                    ' happen during deserialization.
                    If Not IsDeserializing Then
                        If tblUser IsNot Nothing AndAlso tblUser.UserID <> value Then
                            tblUser = Nothing
                        End If
                    End If
                    _userID = value
                    OnPropertyChanged("UserID")
                End If
            End Set
        End Property
        Private _userID As Global.System.Guid

        <DataMember()>
        Public Property UserGroup As Global.System.Guid
            Get
                Return _userGroup
            End Get
            Set
                If Not Object.Equals(_userGroup, value) Then
                    ChangeTracker.RecordOriginalValue("UserGroup", _userGroup)
                    ' This is the same rule for the group side: a group with another key is
                    ' detached, and FixuptblUserGroup updates its collection.
                    If Not IsDeserializing Then
                        If tblUserGroup IsNot Nothing AndAlso tblUserGroup.UserGroup <> value Then
                            tblUserGroup = Nothing
                        End If
                    End If
                    _userGroup = value
                    OnPropertyChanged("UserGroup")
                End If
            End Set
        End Property
        Private _userGroup As Global.System.Guid

        <DataMember()>
        Public Property UserRight As Global.System.Guid
            Get
                Return _userRight
            End Get
            Set
                If Not Object.Equals(_userRight, value) Then
                    ' Key changes are refused once tracking is on, unless the row is still Added.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property '" + "UserRight" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userRight = value
                    OnPropertyChanged("UserRight")
                End If
            End Set
        End Property
        Private _userRight As Global.System.Guid

        #End Region

        #Region "Navigation Properties"

        <DataMember()>
        Public Property tblUserGroup As tblUserGroup
            Get
                Return _tblUserGroup
            End Get
            Set
                ' Reference equality decides, so swapping in another instance with the same key
                ' still runs the fix-up and raises the event.
                If Not ReferenceEquals(_tblUserGroup, value) Then
                    Dim previousValue = _tblUserGroup
                    _tblUserGroup = value
                    FixuptblUserGroup(previousValue)
                    OnNavigationPropertyChanged("tblUserGroup")
                End If
            End Set
        End Property
        Private _tblUserGroup As tblUserGroup

        <DataMember()>
        Public Property tblUser As tblUser
            Get
                Return _tblUser
            End Get
            Set
                ' This follows the same pattern as tblUserGroup, but the fix-up runs against the
                ' user's tblUserRights.
                If Not ReferenceEquals(_tblUser, value) Then
                    Dim previousValue = _tblUser
                    _tblUser = value
                    FixuptblUser(previousValue)
                    OnNavigationPropertyChanged("tblUser")
                End If
            End Set
        End Property
        Private _tblUser As tblUser

        #End Region

        #Region "ChangeTracking"

        #Region "Constructor"

        ''' <summary>
        ''' A fresh Guid becomes the key. The two Guid.Empty assignments equal the field defaults,
        ''' so their setters return at once without recording anything.
        ''' </summary>
        Public Sub New()
            UserRight = Guid.NewGuid()
            UserID = Guid.Empty
            UserGroup = Guid.Empty
        End Sub

        #End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userRight
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Right"
        End Function

        ''' <summary>
        ''' Only the two foreign keys are listed; the key UserRight is left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("UserID")
            properties.Add("UserGroup")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lower-casing first makes "UserID" and "userid" both map to tblUser. Unknown names
            ' give Nothing, and a Nothing argument throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "usergroup"
                    Return GetType(tblUserGroup)
                Case "userid"
                    Return GetType(tblUser)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserRights"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The clone is produced by serializing to a MemoryStream and reading it back. Both
            ' navigations are data members, so related user and group objects come along under the
            ' reference-preserving contract.
            Dim serializer As New DataContractSerializer(GetType(tblUserRight))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' The stream is reset to the start before reading back what was just written.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblUserRight)
            End Using
        End Function

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' A row that is Added or Deleted keeps that state; any other state becomes Modified.
            If ChangeTracker.State <> ObjectState.[Added] AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' This only notifies listeners. The foreign-key copy made by a fix-up, when the key
        ''' actually changes, is what moves the state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazily creates the tracker and attaches HandleObjectStateChanging, so a tracker
                ' always exists when a setter first touches it.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The handler is detached from the outgoing tracker so that it no longer triggers
                ' ClearNavigationProperties on this object.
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
        ''' The DataContract path serializes the tracker through the ChangeTracker property instead,
        ''' whose setter hooks up the handler again.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' A move to Deleted clears both navigations, and each fix-up removes this row from the
            ' matching parent collection.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            ' Matches the ObjectStateChanging signature. When the sender's new state is Deleted,
            ' MarkAsDeleted is applied to this row.
            If e.NewState = ObjectState.Deleted Then
                Me.MarkAsDeleted()
            End If
        End Sub

        Protected ReadOnly Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Raised before members are read, so setter side effects that depend on relationships
            ' are suppressed.
            _isDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            _isDeserializing = False
            ' Runs after every member is in place; the restored row has tracking enabled.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Group first, then user. Each assignment runs its own fix-up and notification.
            tblUserGroup = Nothing
            tblUser = Nothing
        End Sub

        Private Sub FixuptblUserGroup(previousValue As tblUserGroup)
            ' Restored collections and keys are taken as read from the stream.
            If IsDeserializing Then
                Return
            End If

            ' The Contains checks avoid a removal or addition that the collection already
            ' reflects.
            If previousValue IsNot Nothing AndAlso previousValue.tblUserRights.Contains(Me) Then
                previousValue.tblUserRights.Remove(Me)
            End If

            If tblUserGroup IsNot Nothing Then
                If Not tblUserGroup.tblUserRights.Contains(Me) Then
                    tblUserGroup.tblUserRights.Add(Me)
                End If

                ' Assigning through the setter keeps UserGroup equal to the parent's key. Because
                ' they now match, the setter does not clear the navigation again.
                UserGroup = tblUserGroup.UserGroup
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Setting the navigation back to the object already stored under "tblUserGroup"
                ' removes that entry; any other change records the previous group.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserGroup") AndAlso (ChangeTracker.OriginalValues("tblUserGroup") Is tblUserGroup) Then
                    ChangeTracker.OriginalValues.Remove("tblUserGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserGroup", previousValue)
                End If
                ' StartTracking is called on a newly attached group whose tracking is off.
                If tblUserGroup IsNot Nothing AndAlso Not tblUserGroup.ChangeTracker.ChangeTrackingEnabled Then
                    tblUserGroup.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblUser(previousValue As tblUser)
            ' During deserialization the user's collection is left exactly as read.
            If IsDeserializing Then
                Return
            End If

            ' Detach from the old user's tblUserRights, then attach to the new one only if
            ' missing.
            If previousValue IsNot Nothing AndAlso previousValue.tblUserRights.Contains(Me) Then
                previousValue.tblUserRights.Remove(Me)
            End If

            If tblUser IsNot Nothing Then
                If Not tblUser.tblUserRights.Contains(Me) Then
                    tblUser.tblUserRights.Add(Me)
                End If

                ' Copies the user's key through the UserID setter. Since the keys then agree,
                ' tblUser stays attached.
                UserID = tblUser.UserID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Example: if "tblUser" holds user U and the navigation returns to U, the entry is
                ' dropped. Moving to another user passes the previous one, possibly Nothing, to
                ' RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso (ChangeTracker.OriginalValues("tblUser") Is tblUser) Then
                    ChangeTracker.OriginalValues.Remove("tblUser")
                Else
                    ChangeTracker.RecordOriginalValue("tblUser", previousValue)
                End If
                ' StartTracking is called on a newly attached user whose tracking is off.
                If tblUser IsNot Nothing AndAlso Not tblUser.ChangeTracker.ChangeTrackingEnabled Then
                    tblUser.StartTracking()
                End If
            End If
        End Sub

        #End Region

    End Class

End Namespace
