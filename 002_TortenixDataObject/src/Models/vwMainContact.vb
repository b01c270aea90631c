' Holds a flat set of contact, account and address text fields, an account-contact Guid and a
' customer flag as a serializable entity that reports its own edits. Each property setter passes
' the old value to the shared ObjectChangeTracker, stores the new one, and then calls
' OnPropertyChanged, which moves the tracker state to Modified and raises PropertyChanged. The
' tracker is created the first time it is read. It is wired so that a move to Deleted calls
' ClearNavigationProperties. Clone and network transfer both go through DataContractSerializer,
' and its deserialization callbacks switch change tracking back on for the rebuilt object.
Imports System.Collections.Generic
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports Tortenix.Manager.DataObject


Namespace Models

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write each instance once and refer back to it
    ''' afterwards, so shared references and cycles in an object graph survive a round trip.
    ''' Serializable allows binary formatting, which skips the _changeTracker field.
    ''' </summary>
    <DataContract(IsReference:=True)>
    <Serializable>
    Public Class vwMainContact
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        <DataMember>
        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                ' Assigning an equal value does nothing: no original value is recorded and the
                ' state does not change. Otherwise, changing Title from "Mr" to "Dr" records
                ' ("Title", "Mr"), stores "Dr" and marks the entity Modified. Reading
                ' ChangeTracker here creates the tracker on first use, so no null check is needed.
                If Not Object.Equals(_title, value) Then
                    ' This call must come before the assignment below, or the tracker would record
                    ' the new value as the original.
                    ChangeTracker.RecordOriginalValue("Title", _title)
                    _title = value
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property
        Private _title As String

        <DataMember>
        Public Property FirstName As String
            Get
                Return _firstName
            End Get
            Set(value As String)
                If Not Object.Equals(_firstName, value) Then
                    ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                    _firstName = value
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        Private _firstName As String

        <DataMember>
        Public Property LastName As String
            Get
                Return _lastName
            End Get
            Set(value As String)
                If Not Object.Equals(_lastName, value) Then
                    ChangeTracker.RecordOriginalValue("LastName", _lastName)
                    _lastName = value
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        Private _lastName As String

        <DataMember>
        Public Property JobRoleDsc As String
            Get
                Return _jobRoleDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_jobRoleDsc, value) Then
                    ChangeTracker.RecordOriginalValue("JobRoleDsc", _jobRoleDsc)
                    _jobRoleDsc = value
                    OnPropertyChanged("JobRoleDsc")
                End If
            End Set
        End Property
        Private _jobRoleDsc As String

        <DataMember>
        Public Property ContactEmail As String
            Get
                Return _contactEmail
            End Get
            Set(value As String)
                If Not Object.Equals(_contactEmail, value) Then
                    ChangeTracker.RecordOriginalValue("ContactEmail", _contactEmail)
                    _contactEmail = value
                    OnPropertyChanged("ContactEmail")
                End If
            End Set
        End Property
        Private _contactEmail As String

        <DataMember>
        Public Property ContactLandLine As String
            Get
                Return _contactLandLine
            End Get
            Set(value As String)
                If Not Object.Equals(_contactLandLine, value) Then
                    ChangeTracker.RecordOriginalValue("ContactLandLine", _contactLandLine)
                    _contactLandLine = value
                    OnPropertyChanged("ContactLandLine")
                End If
            End Set
        End Property
        Private _contactLandLine As String

        <DataMember>
        Public Property ContactMobile As String
            Get
                Return _contactMobile
            End Get
            Set(value As String)
                If Not Object.Equals(_contactMobile, value) Then
                    ChangeTracker.RecordOriginalValue("ContactMobile", _contactMobile)
                    _contactMobile = value
                    OnPropertyChanged("ContactMobile")
                End If
            End Set
        End Property
        Private _contactMobile As String

        <DataMember>
        Public Property AccountName As String
            Get
                Return _accountName
            End Get
            Set(value As String)
                If Not Object.Equals(_accountName, value) Then
                    ChangeTracker.RecordOriginalValue("AccountName", _accountName)
                    _accountName = value
                    OnPropertyChanged("AccountName")
                End If
            End Set
        End Property
        Private _accountName As String

        <DataMember>
        Public Property AccountContactID As Guid
            Get
                Return _accountContactID
            End Get
            Set(value As Guid)
                ' Object.Equals boxes both Guids and compares them by value, so assigning an equal
                ' Guid from another source counts as no change.
                If Not Object.Equals(_accountContactID, value) Then
                    ChangeTracker.RecordOriginalValue("AccountContactID", _accountContactID)
                    _accountContactID = value
                    OnPropertyChanged("AccountContactID")
                End If
            End Set
        End Property
        Private _accountContactID As Guid

        <DataMember>
        Public Property AddressLine1 As String
            Get
                Return _addressLine1
            End Get
            Set(value As String)
                If Not Object.Equals(_addressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                    _addressLine1 = value
                    OnPropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        Private _addressLine1 As String

        <DataMember>
        Public Property AddressLine2 As String
            Get
                Return _addressLine2
            End Get
            Set(value As String)
                If Not Object.Equals(_addressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                    _addressLine2 = value
                    OnPropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        Private _addressLine2 As String

        <DataMember>
        Public Property Town As String
            Get
                Return _town
            End Get
            Set(value As String)
                If Not Object.Equals(_town, value) Then
                    ChangeTracker.RecordOriginalValue("Town", _town)
                    _town = value
                    OnPropertyChanged("Town")
                End If
            End Set
        End Property
        Private _town As String

        <DataMember>
        Public Property County As String
            Get
                Return _county
            End Get
            Set(value As String)
                If Not Object.Equals(_county, value) Then
                    ChangeTracker.RecordOriginalValue("County", _county)
                    _county = value
                    OnPropertyChanged("County")
                End If
            End Set
        End Property
        Private _county As String

        <DataMember>
        Public Property PostCode As String
            Get
                Return _postCode
            End Get
            Set(value As String)
                If Not Object.Equals(_postCode, value) Then
                    ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                    _postCode = value
                    OnPropertyChanged("PostCode")
                End If
            End Set
        End Property
        Private _postCode As String

        <DataMember>
        Public Property BusinessTypeDsc As String
            Get
                Return _businessTypeDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_businessTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("BusinessTypeDsc", _businessTypeDsc)
                    _businessTypeDsc = value
                    OnPropertyChanged("BusinessTypeDsc")
                End If
            End Set
        End Property
        Private _businessTypeDsc As String

        <DataMember>
        Public Property Customer As Boolean
            Get
                Return _customer
            End Get
            Set(value As Boolean)
                ' The Boolean values are boxed and compared by value, so setting True over True
                ' leaves the tracker untouched.
                If Not Object.Equals(_customer, value) Then
                    ChangeTracker.RecordOriginalValue("Customer", _customer)
                    _customer = value
                    OnPropertyChanged("Customer")
                End If
            End Set
        End Property
        Private _customer As Boolean

        <DataMember>
        Public Property AccountEmail As String
            Get
                Return _accountEmail
            End Get
            Set(value As String)
                If Not Object.Equals(_accountEmail, value) Then
                    ChangeTracker.RecordOriginalValue("AccountEmail", _accountEmail)
                    _accountEmail = value
                    OnPropertyChanged("AccountEmail")
                End If
            End Set
        End Property
        Private _accountEmail As String

        <DataMember>
        Public Property AccountLandLine As String
            Get
                Return _accountLandLine
            End Get
            Set(value As String)
                If Not Object.Equals(_accountLandLine, value) Then
                    ChangeTracker.RecordOriginalValue("AccountLandLine", _accountLandLine)
                    _accountLandLine = value
                    OnPropertyChanged("AccountLandLine")
                End If
            End Set
        End Property
        Private _accountLandLine As String


        ''' <summary>
        ''' Returns the backing field directly, so reading the key neither creates the tracker nor
        ''' raises any event.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _accountContactID
        End Function

        ''' <summary>
        ''' Returns an empty string for every instance; no record key is built from the fields.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may change it without affecting later calls.
        ''' The list names exactly two properties, JobRoleDsc and BusinessTypeDsc.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim result = New List(Of String)()

            result.Add("JobRoleDsc")
            result.Add("BusinessTypeDsc")

            Return result
        End Function

        ''' <summary>
        ''' Returns Nothing whatever foreign-key name is passed, so this entity reports no parent
        ''' type.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propertyNameToLower As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        ''' <summary>
        ''' Empty for every instance of this class.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The class holds no child collections, so it answers False for every entity it is
        ''' offered.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Answers False for every entity, to match AddEntityToCollection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing the instance into a memory stream with
        ''' DataContractSerializer and reading it back as a new object. Only DataMember properties
        ''' travel, so IsDeserializing starts False on the copy and PropertyChanged subscribers are
        ''' not copied. The OnDeserialized callback leaves the copy with change tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(vwMainContact))
            Using ms As MemoryStream = New MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Rewind the stream before reading: WriteObject leaves the position at the end,
                ' where ReadObject would find no data.
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), vwMainContact)
            End Using

        End Function

        ''' <summary>
        ''' An entity in any state other than Added or Deleted becomes Modified. Added and Deleted
        ''' are kept, so a later edit does not overwrite either of them. The event is raised in
        ''' every case after the state update, so listeners already see the new state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso Not (ChangeTracker.State = ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state, unlike OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private but implements INotifyPropertyChanged.PropertyChanged, so handlers
        ''' can subscribe only through an INotifyPropertyChanged reference, as data binding does.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The getter creates a tracker lazily and attaches the state handler to it. The setter
        ''' first detaches the handler from the outgoing tracker and then attaches it to the new
        ''' one, so a replaced tracker no longer triggers ClearNavigationProperties on this entity.
        ''' Setting Nothing leaves the entity without a tracker until the next read creates a fresh
        ''' one.
        ''' </summary>
        <DataMember>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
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
        ''' Binary serialization skips this field. DataContractSerializer still carries the tracker
        ''' through the ChangeTracker property, whose setter rewires the handler on the deserialized
        ''' object.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Only a move to Deleted matters here; every other new state is ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. The setter is
        ''' private, so only those two callbacks change the flag, while derived classes can read it.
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

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all data members have been read and turns tracking on for the rebuilt object.
        ''' Reading ChangeTracker here also creates a new tracker if the serialized data carried
        ''' none.
        ''' </summary>
        <OnDeserialized>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Overridable hook that runs when the tracker moves to Deleted; it does nothing in this
        ''' class.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()

        End Sub
    End Class
End Namespace
