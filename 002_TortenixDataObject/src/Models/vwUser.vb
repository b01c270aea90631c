' Holds one user row as a data-contract entity whose property setters feed an ObjectChangeTracker
' and raise PropertyChanged. Each primitive setter first checks whether the value really changed.
' It then passes the old value to the tracker, stores the new one and calls OnPropertyChanged,
' which moves the entity to Modified unless it is Added or Deleted. The tracker is created lazily
' and, when the entity moves to Deleted, it calls ClearNavigationProperties. Deserialization
' callbacks turn tracking back on, and Clone makes a deep copy by serializing and reading back
' through DataContractSerializer.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models


Namespace Models


''' <summary>
''' IsReference:=True makes the data contract serializer keep object identity, so an instance
''' reached twice in a graph is written once and referenced afterwards.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vwUser
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property UserID As Guid
        Get
            Return _userID
        End Get
        Set(value As Guid)
            ' Object.Equals compares Guid, Boolean and String values by content and treats two
            ' Nothing values as equal. Assigning the current value therefore records nothing,
            ' leaves the state alone and raises no event.
            If (Not Object.Equals(_userID, value)) Then
                ' The old value is handed over before the field is overwritten; reversing these
                ' two lines would record the new value as the original.
                ChangeTracker.RecordOriginalValue("UserID", _userID)
                _userID = value
                ' Raised only after the field is assigned, so handlers reading UserID see the new
                ' value.
                Me.OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Private _userID As Guid

    <DataMember()>
    Public Property DomainLoginID As String
        Get
            Return _domainLoginID
        End Get
        Set(value As String)
            If (Not Object.Equals(_domainLoginID, value)) Then
                ChangeTracker.RecordOriginalValue("DomainLoginID", _domainLoginID)
                _domainLoginID = value
                Me.OnPropertyChanged("DomainLoginID")
            End If
        End Set
    End Property
    Private _domainLoginID As String

    <DataMember()>
    Public Property AllowLiveAccess As Boolean
        Get
            Return _allowLiveAccess
        End Get
        Set(value As Boolean)
            ' Booleans follow the same pattern: setting True over True is a no-op, while True to
            ' False records False's predecessor True.
            If (Not Object.Equals(_allowLiveAccess, value)) Then
                ChangeTracker.RecordOriginalValue("AllowLiveAccess", _allowLiveAccess)
                _allowLiveAccess = value
                Me.OnPropertyChanged("AllowLiveAccess")
            End If
        End Set
    End Property
    Private _allowLiveAccess As Boolean

    <DataMember()>
    Public Property AllowBackOfficeAccess As Boolean
        Get
            Return _allowBackOfficeAccess
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_allowBackOfficeAccess, value)) Then
                ChangeTracker.RecordOriginalValue("AllowBackOfficeAccess", _allowBackOfficeAccess)
                _allowBackOfficeAccess = value
                Me.OnPropertyChanged("AllowBackOfficeAccess")
            End If
        End Set
    End Property
    Private _allowBackOfficeAccess As Boolean

    <DataMember()>
    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            If (Not Object.Equals(_title, value)) Then
                ChangeTracker.RecordOriginalValue("Title", _title)
                _title = value
                Me.OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Private _title As String

    <DataMember()>
    Public Property FirstName As String
        Get
            Return _firstName
        End Get
        Set(value As String)
            If (Not Object.Equals(_firstName, value)) Then
                ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                _firstName = value
                Me.OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _firstName As String

    <DataMember()>
    Public Property LastName As String
        Get
            Return _lastName
        End Get
        Set(value As String)
            If (Not Object.Equals(_lastName, value)) Then
                ChangeTracker.RecordOriginalValue("LastName", _lastName)
                _lastName = value
                Me.OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Private _lastName As String

    <DataMember()>
    Public Property KnownAs As String
        Get
            Return _knownAs
        End Get
        Set(value As String)
            If (Not Object.Equals(_knownAs, value)) Then
                ChangeTracker.RecordOriginalValue("KnownAs", _knownAs)
                _knownAs = value
                Me.OnPropertyChanged("KnownAs")
            End If
        End Set
    End Property
    Private _knownAs As String

    <DataMember()>
    Public Property Email As String
        Get
            Return _email
        End Get
        Set(value As String)
            If (Not Object.Equals(_email, value)) Then
                ChangeTracker.RecordOriginalValue("Email", _email)
                _email = value
                Me.OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _email As String

    <DataMember()>
    Public Property UserName As String
        Get
            Return _userName
        End Get
        Set(value As String)
            If (Not Object.Equals(_userName, value)) Then
                ChangeTracker.RecordOriginalValue("UserName", _userName)
                _userName = value
                Me.OnPropertyChanged("UserName")
            End If
        End Set
    End Property
    Private _userName As String

#End Region

    '#### BEGIN Change Tracking for Concurrency in EF

#Region "Change Tracking"

    ''' <summary>
    ''' Added and Deleted are kept as they are, and every other state becomes Modified. For example,
    ''' on an Unchanged entity, changing FirstName from "Ann" to "Anna" sets the state to Modified
    ''' and then raises PropertyChanged with "FirstName". Merely reading ChangeTracker here creates
    ''' a tracker if none exists.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners and never touch ChangeTracker.State, unlike
    ''' primitive changes.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so handlers can be attached only through an INotifyPropertyChanged
    ''' reference to this object.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    '''<summary>
    '''ChangeTracker - used by DBSet and ObjectContext to determine and track state of POCO.
    '''</summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazy creation means the getter never returns Nothing, even after the setter has
            ' stored Nothing; the next read builds a fresh tracker.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' The handler is detached from the outgoing tracker so that a later deletion recorded
            ' there can no longer clear this entity's navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If

            _changeTracker = value

            ' Assigning Nothing leaves no handler attached until the getter next creates a
            ' tracker.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' Left out of field-based serialization; data contract serialization reaches the tracker
    ''' through the DataMember on the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Only a transition to Deleted triggers anything; all other state changes are ignored here.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    '''<summary>
    '''This is used by derived types to clear out the whole object graph when an object is deleted.
    '''</summary>
    Protected Overridable Sub ClearNavigationProperties()
        'This method is an empty stub to enable code to not have to be customized for this template and EF's proxy generation.
        'If proxies are enabled, this method is overridden by derived types in order to delete the whole graph when the object is marked as deleted.
    End Sub

#End Region
#Region "Entity Serialization Events - '' DO NOT MODIFY! CHANGES WILL BE LOST!"

    ''' <summary>
    ''' Only the two serialization callbacks below can set this flag, so derived types can read it
    ''' but cannot change it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Runs before any DataMember is populated, so the flag is True while the serializer calls
        ' the property setters.
        Me.IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' If no tracker came with the data, the getter creates one here before tracking is
        ' switched on, so a deserialized entity always ends with tracking enabled.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

    '#### END Change Tracking for Concurrency in EF

#Region "GPM Methods. Do NOT remove or modify any of the following lines."

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the backing field directly, so no tracker is created and no event is raised.
        Return Me._userID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new empty list is built on every call, so a caller that adds items does not affect
        ' later calls.
        Dim DataboundProperties As New List(Of String)
        Return DataboundProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The lower-cased name is computed, but the function returns Nothing for every input.
        ' Passing Nothing throws at ToLower.
        Dim Usql As String = ForeignKeyPropertyName.ToLower
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Calling GetType on a Nothing argument throws; for any other argument the result is
        ' False.
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Same as AddEntityToCollection: False for any non-Nothing entity.
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The round trip copies every DataMember, the change tracker included. The copy's
        ' OnDeserialized callback then runs, so it comes back with tracking enabled.
        Dim ser As New DataContractSerializer(GetType(vwUser))
        Using stream As New IO.MemoryStream
            ser.WriteObject(stream, Me)
            ' The stream is rewound after writing; without this, ReadObject would start at the end
            ' of the stream and find no data.
            stream.Position = 0
            Return DirectCast(ser.ReadObject(stream), vwUser)
        End Using
    End Function

#End Region

End Class

End Namespace
