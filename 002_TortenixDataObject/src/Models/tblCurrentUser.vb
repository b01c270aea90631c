' Represents one machine-to-user lease record as a self-tracking entity keyed by the CurrentUser
' Guid. Each primitive setter records the old value in the ObjectChangeTracker before assigning.
' OnPropertyChanged then marks the entity Modified, unless it is Added or Deleted, and raises
' PropertyChanged. Assigning tblUser runs FixuptblUser, which keeps the parent's tblCurrentUsers
' collection and the UserID foreign key in step. The serialization callbacks set IsDeserializing
' so that fixup and foreign-key clearing are skipped while members are restored. Clone relies on
' the same serializer round trip.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer preserve object identity, so the cycle from this
''' entity to tblUser and back through its tblCurrentUsers collection serializes as references
''' instead of recursing.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblUser))>
Public Class tblCurrentUser
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property MachineID() As String
        Get
            Return _machineID
        End Get
        Set(ByVal value As String)
            ' Assigning an equal value is a no-op: nothing is recorded and the state is not
            ' changed to Modified.
            If Not Object.Equals(_machineID, value) Then
                ' Captures the value from before the assignment so the tracker can report what
                ' changed.
                ChangeTracker.RecordOriginalValue("MachineID", _machineID)
                _machineID = value
                OnPropertyChanged("MachineID")
            End If
        End Set
    End Property
    Private _machineID As String

    <DataMember()> _
    Public Property UserID() As Guid
        Get
            Return _userID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_userID, value) Then
                ChangeTracker.RecordOriginalValue("UserID", _userID)
                ' Skipped while deserializing so that restoring UserID does not discard a tblUser
                ' reference that was restored alongside it.
                If Not IsDeserializing Then
                    ' Example: tblUser.UserID is A and UserID is set to B, so the reference is
                    ' cleared; FixuptblUser then removes this entity from A's tblCurrentUsers.
                    If Me.tblUser IsNot Nothing AndAlso Not Object.Equals(Me.tblUser.UserID, value) Then
                        Me.tblUser = Nothing
                    End If
                End If
                _userID = value
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Private _userID As Guid

    <DataMember()> _
    Public Property Expires() As Date
        Get
            Return _expires
        End Get
        Set(ByVal value As Date)
            If Not Object.Equals(_expires, value) Then
                ChangeTracker.RecordOriginalValue("Expires", _expires)
                _expires = value
                OnPropertyChanged("Expires")
            End If
        End Set
    End Property
    Private _expires As Date

    <DataMember()> _
    Public Property LastSyncLease() As Date?
        Get
            Return _lastSyncLease
        End Get
        Set(ByVal value As Date?)
            If Not Object.Equals(_lastSyncLease, value) Then
                ChangeTracker.RecordOriginalValue("LastSyncLease", _lastSyncLease)
                _lastSyncLease = value
                OnPropertyChanged("LastSyncLease")
            End If
        End Set
    End Property
    Private _lastSyncLease As Date?

    <DataMember()> _
    Public Property CurrentUser() As Guid
        Get
            Return _currentUser
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_currentUser, value) Then
                ' CurrentUser is the key returned by EntityKey, so once tracking is on it may
                ' change only for Added entities; unlike the other setters it records no original
                ' value.
                If ChangeTracker.ChangeTrackingEnabled AndAlso Not (ChangeTracker.State = ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'CurrentUser' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _currentUser = value
                OnPropertyChanged("CurrentUser")
            End If
        End Set
    End Property
    Private _currentUser As Guid

    #End Region
   
    #Region "Navigation Properties"
    
    <DataMember()> _
    Public Property tblUser As tblUser
        Get
            Return _tblUser
        End Get
        Set(ByVal value As tblUser)
            ' The comparison is by reference, and the old value is kept so FixuptblUser can detach
            ' this entity from the previous parent.
            If Not ReferenceEquals(_tblUser, value) Then
                Dim previousValue As tblUser = _tblUser
                _tblUser = value
                FixuptblUser(previousValue)
                ' Unlike OnPropertyChanged, this leaves the state alone; the navigation change is
                ' tracked through OriginalValues inside FixuptblUser.
                OnNavigationPropertyChanged("tblUser")
            End If
        End Set
    End Property
    Private _tblUser As tblUser


    #End Region
   
    #Region "ChangeTracking"
    
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are preserved so a pending insert or delete is not turned into an
        ' update.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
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
            ' Created lazily on first access, so the first setter call, including those in the
            ' constructor, builds the tracker and wires HandleObjectStateChanging.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Unhooks the old tracker first so its state changes no longer clear this entity's
            ' navigation properties.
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
    ''' NonSerialized affects only the binary formatter; the DataMember on the property still
    ''' carries the tracker through DataContractSerializer.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Clearing tblUser on delete runs fixup, which removes this entity from its parent's
        ' collection.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    
    ''' <summary>
    ''' Meant to be subscribed to another tracker's ObjectStateChanging, so deleting that object
    ''' also marks this one deleted.
    ''' </summary>
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

    #End Region

    #Region "Deserialization Methods"
    
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub
    
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Deserialized instances, including every Clone result, come back with tracking enabled.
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

    #Region "Entity Key"
    
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me.CurrentUser
    End Function

    #End Region


    #Region "Navigation Fixup"

    Private Sub FixuptblUser(ByVal previousValue As tblUser)
        ' During deserialization the serializer restores both ends of the association itself, so
        ' adding here would duplicate entries.
        If IsDeserializing Then
            Return
        End If
        If (previousValue IsNot Nothing) Then
          ' The Contains checks keep the collections free of duplicates when fixup runs from
          ' either side.
          If previousValue.tblCurrentUsers.Contains(Me) Then
            previousValue.tblCurrentUsers.Remove(Me)
          End If
        End If
        If _tblUser IsNot Nothing Then
            If Not _tblUser.tblCurrentUsers.Contains(Me) Then
                _tblUser.tblCurrentUsers.Add(Me)
            End If
            ' Copies the parent's key into the foreign key; because the keys now match, the UserID
            ' setter keeps tblUser.
            Me.UserID = (_tblUser.UserID)
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Example: changing the parent from A to B records A; changing it back to A finds A
            ' recorded and deletes the entry, so the reverted change is no longer reported.
            If ChangeTracker.OriginalValues.ContainsKey("tblUser") AndAlso
                ChangeTracker.OriginalValues("tblUser") Is _tblUser Then
                ChangeTracker.OriginalValues.Remove("tblUser")
            Else
                ChangeTracker.RecordOriginalValue("tblUser", previousValue)
            End If
            ' Starts tracking on a newly attached parent so that its later changes are recorded
            ' too.
            If _tblUser IsNot Nothing AndAlso Not _tblUser.ChangeTracker.ChangeTrackingEnabled Then
                _tblUser.StartTracking()
            End If
        End If
    End Sub

    #End Region

    #Region "Methods"
    
    
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' The same fixed label is returned for every instance.
        Return "Current User"
    End Function
    
    ''' <summary>
    ''' Lists the editable scalar columns, leaving out the CurrentUser key and the tblUser
    ''' navigation property.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim retval As New List(Of String)
        retval.Add("MachineID")
        retval.Add("UserID")
        retval.Add("Expires")
        retval.Add("LastSyncLease")
        Return retval
    End Function
    
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The match ignores case, so "UserID" and "userid" both map to tblUser and any other name
        ' returns Nothing. The argument must not be Nothing, because ToLower is called on it.
        Select Case ForeignKeyPropertyName.ToLower
            Case "userid"
                Return GetType(tblUser)

        End Select
        Return Nothing
    End Function
    
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCurrentUsers"
    End Function
    
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType()
        End Select
        Return False
    End Function
    
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType()
        End Select
        Return False
    End Function
    
    ''' <summary>
    ''' Assigns through the setters, so the tracker is created here and each value that differs from
    ''' the field default follows the same recording and notification path as later edits.
    ''' </summary>
    Public Sub New()
        CurrentUser = Guid.NewGuid()
        Me.UserID = New Guid
        Me.MachineID = ""
        Me.Expires = Nothing
        Me.LastSyncLease = Nothing
    End Sub

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Deep-copies the graph reachable through DataMember members. The copy keeps the same
        ' CurrentUser key.
        Dim dcs As New DataContractSerializer(GetType(tblCurrentUser))
        Using ms As New MemoryStream
            dcs.WriteObject(ms, Me)
            ' Rewinds the stream so that ReadObject starts at the beginning of what was just
            ' written.
            ms.Position = 0
            Return CType(dcs.ReadObject(ms), tblCurrentUser)
        End Using
    End Function
    
    ''' <summary>
    ''' Overridable so that derived types can also clear the navigation properties they add when the
    ''' entity is deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblUser = Nothing
    End Sub

    #End Region


End Class
End Namespace
