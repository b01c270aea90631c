' Models one access right held by a user group as a change-tracked entity, keyed by UserGroupRight
' and linked to a parent tblUserGroup through the UserGroup foreign key. Scalar setters pass the
' old value to ChangeTracker.RecordOriginalValue and then call OnPropertyChanged, which marks the
' tracker Modified and raises PropertyChanged. Setting the tblUserGroup navigation runs
' FixuptblUserGroup, which moves this row between the parents' tblUserGroupRights collections and
' copies the parent's key into UserGroup. Deserialization raises IsDeserializing so that setters
' and fix-ups leave relationships alone, then switches tracking on. When the tracker's state
' changes to Deleted, the navigation is cleared.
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
    Public Class tblUserGroupRight
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' Plain auto-property, so changing it records no original value, raises no PropertyChanged
        ''' and leaves the tracker state as it is.
        ''' </summary>
        <DataMember()>
        Public Property Allocated As Boolean

        <DataMember()>
        Public Property UserGroup As Global.System.Guid
            Get
                Return _userGroup
            End Get
            Set
                ' Object.Equals compares the boxed Guids by value, so assigning the current key is
                ' a no-op and records nothing.
                If Not Object.Equals(_userGroup, value) Then
                    ChangeTracker.RecordOriginalValue("UserGroup", _userGroup)
                    ' If the attached parent carries a different key, the navigation is dropped,
                    ' and FixuptblUserGroup then removes this row from that parent's collection.
                    ' This is skipped while deserializing, so restored values do not touch a
                    ' navigation read from the same stream.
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
        Public Property FunctionKey As String
            Get
                Return _functionKey
            End Get
            Set
                If Not Object.Equals(_functionKey, value) Then
                    ChangeTracker.RecordOriginalValue("FunctionKey", _functionKey)
                    _functionKey = value
                    OnPropertyChanged("FunctionKey")
                End If
            End Set
        End Property
        Private _functionKey As String

        <DataMember()>
        Public Property ReadAccess As Boolean
            Get
                Return _readAccess
            End Get
            Set
                If Not Object.Equals(_readAccess, value) Then
                    ChangeTracker.RecordOriginalValue("ReadAccess", _readAccess)
                    _readAccess = value
                    OnPropertyChanged("ReadAccess")
                End If
            End Set
        End Property
        Private _readAccess As Boolean

        <DataMember()>
        Public Property WriteAccess As Boolean
            Get
                Return _writeAccess
            End Get
            Set
                If Not Object.Equals(_writeAccess, value) Then
                    ChangeTracker.RecordOriginalValue("WriteAccess", _writeAccess)
                    _writeAccess = value
                    OnPropertyChanged("WriteAccess")
                End If
            End Set
        End Property
        Private _writeAccess As Boolean

        <DataMember()>
        Public Property ExecuteAccess As Boolean
            Get
                Return _executeAccess
            End Get
            Set
                If Not Object.Equals(_executeAccess, value) Then
                    ChangeTracker.RecordOriginalValue("ExecuteAccess", _executeAccess)
                    _executeAccess = value
                    OnPropertyChanged("ExecuteAccess")
                End If
            End Set
        End Property
        Private _executeAccess As Boolean

        <DataMember()>
        Public Property UserGroupRight As Global.System.Guid
            Get
                Return _userGroupRight
            End Get
            Set
                If Not Object.Equals(_userGroupRight, value) Then
                    ' The key may change only while tracking is off or the row is still Added; any
                    ' other tracked state throws.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property '" + "UserGroupRight" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _userGroupRight = value
                    OnPropertyChanged("UserGroupRight")
                End If
            End Set
        End Property
        Private _userGroupRight As Global.System.Guid

        #End Region

        #Region "Navigation Properties"

        <DataMember()>
        Public Property tblUserGroup As tblUserGroup
            Get
                Return _tblUserGroup
            End Get
            Set
                ' The comparison is by reference, so another tblUserGroup instance with an equal
                ' key still counts as a change and runs the fix-up.
                If Not ReferenceEquals(_tblUserGroup, value) Then
                    Dim previousValue = _tblUserGroup
                    _tblUserGroup = value
                    FixuptblUserGroup(previousValue)
                    OnNavigationPropertyChanged("tblUserGroup")
                End If
            End Set
        End Property
        Private _tblUserGroup As tblUserGroup

        #End Region

        #Region "ChangeTracking"

        #Region "Constructor"

        ''' <summary>
        ''' Every assignment except Allocated goes through its setter and therefore through the
        ''' ChangeTracker getter. A setter acts only on a real change. UserGroup = Guid.Empty and
        ''' the three False flags equal the field defaults and do nothing. FunctionKey moving from
        ''' Nothing to "" records Nothing as its original value and raises PropertyChanged.
        ''' </summary>
        Public Sub New()
            UserGroupRight = Guid.NewGuid()
            UserGroup = Guid.Empty
            FunctionKey = ""
            ExecuteAccess = False
            ReadAccess = False
            WriteAccess = False
            Allocated = True
        End Sub

        #End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _userGroupRight
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "User Group Right"
        End Function

        ''' <summary>
        ''' Lists the foreign key and the editable flags; the key UserGroupRight and Allocated are
        ''' left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("UserGroup")
            properties.Add("FunctionKey")
            properties.Add("ReadAccess")
            properties.Add("WriteAccess")
            properties.Add("ExecuteAccess")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' ToLower makes the match case-insensitive, so "UserGroup" gives tblUserGroup. Any
            ' other name gives Nothing, and a Nothing argument throws at ToLower.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "usergroup"
                    Return GetType(tblUserGroup)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblUserGroupRights"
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
            ' Deep copy made by a DataContractSerializer round trip in memory. Data members,
            ' including ChangeTracker and the tblUserGroup navigation, are written and read back,
            ' and OnDeserializedMethod then turns tracking on for the copy.
            Dim serializer As New DataContractSerializer(GetType(tblUserGroupRight))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewind so that ReadObject starts at the first byte written.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblUserGroupRight)
            End Using
        End Function

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' Added and Deleted are kept, so a new or removed row is never turned into an update;
            ' any other state becomes Modified.
            If ChangeTracker.State <> ObjectState.[Added] AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes raise the event but leave the tracker state alone; a key change made
        ''' by the fix-up goes through UserGroup, and that setter marks the row.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first read and wired to HandleObjectStateChanging, so
                ' any code path that touches ChangeTracker gets delete handling.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' The handler is unhooked before the swap, so a replaced tracker no longer drives
                ' this object's delete handling.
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
        ''' NonSerialized affects only the Serializable path. The DataContract path writes and reads
        ''' the tracker through the ChangeTracker property, whose setter rewires the handler.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Clearing tblUserGroup here runs FixuptblUserGroup, which takes this row out of the
            ' parent's tblUserGroupRights.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            ' Has the ObjectStateChanging handler signature; when the sender reports a Deleted
            ' NewState, this row is passed to MarkAsDeleted as well.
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
            ' Set before any data member is read, so setters and fix-ups called by the serializer
            ' skip relationship work.
            _isDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            _isDeserializing = False
            ' Tracking is switched on only after every member is restored, so a deserialized
            ' object starts out tracked.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblUserGroup = Nothing
        End Sub

        Private Sub FixuptblUserGroup(previousValue As tblUserGroup)
            ' During deserialization, collections and keys come from the stream, so neither is
            ' adjusted here.
            If IsDeserializing Then
                Return
            End If

            ' The Contains checks keep the fix-up from removing or adding twice when this row is
            ' already out of, or already in, the collection.
            If previousValue IsNot Nothing AndAlso previousValue.tblUserGroupRights.Contains(Me) Then
                previousValue.tblUserGroupRights.Remove(Me)
            End If

            If tblUserGroup IsNot Nothing Then
                If Not tblUserGroup.tblUserGroupRights.Contains(Me) Then
                    tblUserGroup.tblUserGroupRights.Add(Me)
                End If

                ' This goes through the UserGroup setter; the key now matches the parent, so that
                ' setter keeps the navigation.
                UserGroup = tblUserGroup.UserGroup
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Example: if OriginalValues holds group A under "tblUserGroup" and the navigation
                ' is set back to A, the entry is removed as a revert. Otherwise the previous
                ' group, possibly Nothing, goes to RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblUserGroup") AndAlso (ChangeTracker.OriginalValues("tblUserGroup") Is tblUserGroup) Then
                    ChangeTracker.OriginalValues.Remove("tblUserGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblUserGroup", previousValue)
                End If
                ' A newly attached parent whose tracking is off has StartTracking called on it.
                If tblUserGroup IsNot Nothing AndAlso Not tblUserGroup.ChangeTracker.ChangeTrackingEnabled Then
                    tblUserGroup.StartTracking()
                End If
            End If
        End Sub

        #End Region

    End Class

End Namespace
