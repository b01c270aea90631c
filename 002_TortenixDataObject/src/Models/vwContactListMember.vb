' Holds one contact row (name, email, phone and address) tied to a contact list through
' ContactListID and ContactListName. Each setter compares the old and new values, passes the old
' value to ChangeTracker.RecordOriginalValue, stores the new value and calls OnPropertyChanged.
' OnPropertyChanged marks the lazily created tracker Modified unless it is Added or Deleted, then
' raises PropertyChanged. Clone and deserialization rebuild the object from its DataMember
' properties and end with tracking enabled.
Imports System.Runtime.Serialization
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel


Imports Newtonsoft.Json
Imports Tortenix.DataObject.Models
Namespace Models

''' <summary>
''' Only DataMember properties take part in DataContract serialization. IsReference keeps object
''' identity when one instance appears more than once in a graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vwContactListMember
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Members"

    ''' <summary>
    ''' The key is ContactID alone, so two rows for the same contact in different contact lists
    ''' report the same EntityKey.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _contactID
    End Function

    ''' <summary>
    ''' Returns an empty string for every instance.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' No property names are listed, so every caller gets a new, empty list.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyNames As New List(Of String)
        Return propertyNames
    End Function

    ''' <summary>
    ''' Always returns Nothing; a Nothing argument throws a NullReferenceException from ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim foreignKeyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Never adds anything and always returns False; Nothing as the argument throws from GetType().
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Always returns False; a Nothing argument throws from GetType() as above.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' The copy is made by a DataContractSerializer round trip through memory, so it gets every
    ''' DataMember value, including its own tracker, and has tracking enabled by
    ''' OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwContactListMember))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' Rewinds past the data just written, so ReadObject starts from the beginning.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vwContactListMember)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' The same pattern holds for every property below. Example: FirstName holds Nothing and is set
    ''' to "". The values differ, so Nothing is recorded as the original, "" is stored and
    ''' PropertyChanged fires for "FirstName".
    ''' </summary>
    <DataMember()>
    Public Property ContactListName As String
        Get
            Return _contactListName
        End Get
        Set(value As String)
            If Object.Equals(_contactListName, value) = False Then
                ' Records the value before it is overwritten; swapping this with the assignment
                ' would record the new value instead.
                ChangeTracker.RecordOriginalValue("ContactListName", _contactListName)
                _contactListName = value
                OnPropertyChanged("ContactListName")
            End If
        End Set
    End Property
    Private _contactListName As String

    <DataMember()>
    Public Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            If Object.Equals(_title, value) = False Then
                ChangeTracker.RecordOriginalValue("Title", _title)
                _title = value
                OnPropertyChanged("Title")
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
            If Object.Equals(_firstName, value) = False Then
                ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                _firstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Private _firstName As String

    <DataMember()>
    Public Property MiddleName As String
        Get
            Return _middleName
        End Get
        Set(value As String)
            If Object.Equals(_middleName, value) = False Then
                ChangeTracker.RecordOriginalValue("MiddleName", _middleName)
                _middleName = value
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property
    Private _middleName As String

    <DataMember()>
    Public Property LastName As String
        Get
            Return _lastName
        End Get
        Set(value As String)
            If Object.Equals(_lastName, value) = False Then
                ChangeTracker.RecordOriginalValue("LastName", _lastName)
                _lastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Private _lastName As String

    <DataMember()>
    Public Property Email As String
        Get
            Return _email
        End Get
        Set(value As String)
            If Object.Equals(_email, value) = False Then
                ChangeTracker.RecordOriginalValue("Email", _email)
                _email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _email As String

    <DataMember()>
    Public Property LandLine1 As String
        Get
            Return _landLine1
        End Get
        Set(value As String)
            If Object.Equals(_landLine1, value) = False Then
                ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
                _landLine1 = value
                OnPropertyChanged("LandLine1")
            End If
        End Set
    End Property
    Private _landLine1 As String

    <DataMember()>
    Public Property Mobile1 As String
        Get
            Return _mobile1
        End Get
        Set(value As String)
            If Object.Equals(_mobile1, value) = False Then
                ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
                _mobile1 = value
                OnPropertyChanged("Mobile1")
            End If
        End Set
    End Property
    Private _mobile1 As String

    <DataMember()>
    Public Property AddressLine1 As String
        Get
            Return _addressLine1
        End Get
        Set(value As String)
            If Object.Equals(_addressLine1, value) = False Then
                ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                _addressLine1 = value
                OnPropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    Private _addressLine1 As String

    <DataMember()>
    Public Property AddressLine2 As String
        Get
            Return _addressLine2
        End Get
        Set(value As String)
            If Object.Equals(_addressLine2, value) = False Then
                ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                _addressLine2 = value
                OnPropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    Private _addressLine2 As String

    <DataMember()>
    Public Property Town As String
        Get
            Return _town
        End Get
        Set(value As String)
            If Object.Equals(_town, value) = False Then
                ChangeTracker.RecordOriginalValue("Town", _town)
                _town = value
                OnPropertyChanged("Town")
            End If
        End Set
    End Property
    Private _town As String

    <DataMember()>
    Public Property County As String
        Get
            Return _county
        End Get
        Set(value As String)
            If Object.Equals(_county, value) = False Then
                ChangeTracker.RecordOriginalValue("County", _county)
                _county = value
                OnPropertyChanged("County")
            End If
        End Set
    End Property
    Private _county As String

    <DataMember()>
    Public Property PostCode As String
        Get
            Return _postCode
        End Get
        Set(value As String)
            If Object.Equals(_postCode, value) = False Then
                ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                _postCode = value
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property
    Private _postCode As String

    ''' <summary>
    ''' EntityKey returns this field, so changing it changes the key the object reports.
    ''' </summary>
    <DataMember()>
    Public Property ContactID As System.Guid
        Get
            Return _contactID
        End Get
        Set(value As System.Guid)
            If Object.Equals(_contactID, value) = False Then
                ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                _contactID = value
                OnPropertyChanged("ContactID")
            End If
        End Set
    End Property
    Private _contactID As System.Guid

    ''' <summary>
    ''' Compared by value; the default is Guid.Empty until it is set.
    ''' </summary>
    <DataMember()>
    Public Property ContactListID As System.Guid
        Get
            Return _contactListID
        End Get
        Set(value As System.Guid)
            If Object.Equals(_contactListID, value) = False Then
                ChangeTracker.RecordOriginalValue("ContactListID", _contactListID)
                _contactListID = value
                OnPropertyChanged("ContactListID")
            End If
        End Set
    End Property
    Private _contactListID As System.Guid

#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' Runs after the field has been updated. It changes the tracker state only when the object is
    ''' neither Added nor Deleted.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without moving the tracker to Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private, so subscribing works only through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Serialized as a DataMember, so the state and tracked values it holds go with the object.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get

            ' First access creates the tracker and hooks its ObjectStateChanging event, so callers
            ' never receive Nothing.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler leaves the outgoing tracker before the new one is stored, so only the
            ' current tracker can trigger HandleObjectStateChanging.
            If Not (_changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If Not (_changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If

        End Set

    End Property
    ''' <summary>
    ''' Ignored by DataContractSerializer, which goes through the property; formatter-based
    ''' serialization skips the field, and the getter rebuilds it.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker


    ''' <summary>
    ''' Only a move to Deleted triggers ClearNavigationProperties.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Extensions"

    ''' <summary>
    ''' Set by the two callbacks below to mark the span of a deserialization pass; only this class
    ''' can change it.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean


    <OnDeserializing>
    Public Sub OnDeserializingMethod(
        context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs once all members are restored. If no tracker was assigned, the getter creates one
    ''' before tracking is switched on.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(
        context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Has no body here; derived classes can override it to run their clearing when the object is
    ''' deleted.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region

End Class

End Namespace
