' Holds one row of centre data (address, phones, web site, area/department/funding descriptions
' and ids, manager details, archive flag) as a change-tracked, serializable object. Every property
' setter follows one path: compare with the stored value, pass the old value to
' ChangeTracker.RecordOriginalValue, store the new value, then call OnPropertyChanged, which marks
' the tracker Modified unless it is Added or Deleted and raises PropertyChanged. ChangeTracker is
' created lazily and is hooked so that a move to Deleted calls ClearNavigationProperties. Clone
' and deserialization both rebuild the object from its DataMember properties, and the
' deserialization callbacks turn tracking on at the end.
Imports System.Runtime.Serialization
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel


Imports Newtonsoft.Json
Imports Tortenix.DataObject.Models
Namespace Models

''' <summary>
''' DataContractSerializer reads and writes only the members marked DataMember below.
''' IsReference:=True writes an instance reachable twice in one graph only once and restores the
''' shared reference. Serializable covers the formatter-based serializers, which work on fields
''' instead.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vwCentre
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity Members"

    ''' <summary>
    ''' Identity is the CentreID Guid alone, so an instance whose CentreID was never set reports
    ''' Guid.Empty.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _centreID
    End Function

    ''' <summary>
    ''' The same empty string comes back for every instance, whatever its field values.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' A new list is built on each call, so a caller may add to or remove from it without changing
    ''' what the next caller gets. Only the five manager fields are named, in this order.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propertyNames As New List(Of String)
        propertyNames.Add("ManagerTitle")
        propertyNames.Add("ManagerFirstName")
        propertyNames.Add("ManagerLastName")
        propertyNames.Add("ManagerMobile")
        propertyNames.Add("ManagerEmail")
        Return propertyNames
    End Function

    ''' <summary>
    ''' No name maps to a parent type, so the result is always Nothing. The argument is still
    ''' lower-cased first, which throws a NullReferenceException if it is Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim foreignKeyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an empty string for every instance.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Nothing is ever added and the result is always False. Entity.GetType() still runs, so
    ''' passing Nothing throws a NullReferenceException.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Like AddEntityToCollection: always False, and a Nothing argument throws from GetType().
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Deep-copies by writing this object to memory with DataContractSerializer and reading it
    ''' back, so only DataMember properties reach the copy. ChangeTracker is one of them, so the
    ''' copy gets its own tracker built from the serialized one. OnDeserialized then runs on the
    ''' copy and turns its tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwCentre))
        Using stream As New System.IO.MemoryStream()
            serializer.WriteObject(stream, Me)
            ' WriteObject leaves the position at the end of the data; without rewinding to zero,
            ' ReadObject would find nothing to read.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vwCentre)
        End Using
    End Function

#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' Every primitive property below follows this pattern. Example: Town holds "A" and is set to
    ''' "B". Equals is False, so "A" is recorded as the original value, the field becomes "B", and
    ''' OnPropertyChanged("Town") runs. Setting "B" again does nothing at all.
    ''' </summary>
    <DataMember()>
    Public Property ContactName As String
        Get
            Return _contactName
        End Get
        Set(value As String)
            ' For strings this is a case-sensitive value comparison, so Nothing and "" count as
            ' different values, and changing one to the other is recorded.
            If Object.Equals(_contactName, value) = False Then
                ' This must come before the assignment, because the field still holds the old
                ' value only until the next line runs.
                ChangeTracker.RecordOriginalValue("ContactName", _contactName)
                _contactName = value
                OnPropertyChanged("ContactName")
            End If
        End Set
    End Property
    Private _contactName As String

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
    Public Property Mobile2 As String
        Get
            Return _mobile2
        End Get
        Set(value As String)
            If Object.Equals(_mobile2, value) = False Then
                ChangeTracker.RecordOriginalValue("Mobile2", _mobile2)
                _mobile2 = value
                OnPropertyChanged("Mobile2")
            End If
        End Set
    End Property
    Private _mobile2 As String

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
    Public Property FaxNo As String
        Get
            Return _faxNo
        End Get
        Set(value As String)
            If Object.Equals(_faxNo, value) = False Then
                ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
                _faxNo = value
                OnPropertyChanged("FaxNo")
            End If
        End Set
    End Property
    Private _faxNo As String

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
    Public Property WebSiteURL As String
        Get
            Return _webSiteURL
        End Get
        Set(value As String)
            If Object.Equals(_webSiteURL, value) = False Then
                ChangeTracker.RecordOriginalValue("WebSiteURL", _webSiteURL)
                _webSiteURL = value
                OnPropertyChanged("WebSiteURL")
            End If
        End Set
    End Property
    Private _webSiteURL As String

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
    Public Property LandLine2 As String
        Get
            Return _landLine2
        End Get
        Set(value As String)
            If Object.Equals(_landLine2, value) = False Then
                ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)
                _landLine2 = value
                OnPropertyChanged("LandLine2")
            End If
        End Set
    End Property
    Private _landLine2 As String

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
    Public Property Country As String
        Get
            Return _country
        End Get
        Set(value As String)
            If Object.Equals(_country, value) = False Then
                ChangeTracker.RecordOriginalValue("Country", _country)
                _country = value
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    Private _country As String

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
    ''' The value is boxed for Object.Equals, which compares Date values by ticks, so a Date of the
    ''' same instant but a different Kind is treated as unchanged.
    ''' </summary>
    <DataMember()>
    Public Property CreatedDate As Date
        Get
            Return _createdDate
        End Get
        Set(value As Date)
            If Object.Equals(_createdDate, value) = False Then
                ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                _createdDate = value
                OnPropertyChanged("CreatedDate")
            End If
        End Set
    End Property
    Private _createdDate As Date

    <DataMember()>
    Public Property AreaDsc As String
        Get
            Return _areaDsc
        End Get
        Set(value As String)
            If Object.Equals(_areaDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("AreaDsc", _areaDsc)
                _areaDsc = value
                OnPropertyChanged("AreaDsc")
            End If
        End Set
    End Property
    Private _areaDsc As String

    <DataMember()>
    Public Property DepartmentDsc As String
        Get
            Return _departmentDsc
        End Get
        Set(value As String)
            If Object.Equals(_departmentDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("DepartmentDsc", _departmentDsc)
                _departmentDsc = value
                OnPropertyChanged("DepartmentDsc")
            End If
        End Set
    End Property
    Private _departmentDsc As String

    <DataMember()>
    Public Property FundingDsc As String
        Get
            Return _fundingDsc
        End Get
        Set(value As String)
            If Object.Equals(_fundingDsc, value) = False Then
                ChangeTracker.RecordOriginalValue("FundingDsc", _fundingDsc)
                _fundingDsc = value
                OnPropertyChanged("FundingDsc")
            End If
        End Set
    End Property
    Private _fundingDsc As String

    ''' <summary>
    ''' EntityKey reads this field, so setting it changes the object's identity. The old Guid is
    ''' still recorded like any other original value.
    ''' </summary>
    <DataMember()>
    Public Property CentreID As System.Guid
        Get
            Return _centreID
        End Get
        Set(value As System.Guid)
            If Object.Equals(_centreID, value) = False Then
                ChangeTracker.RecordOriginalValue("CentreID", _centreID)
                _centreID = value
                OnPropertyChanged("CentreID")
            End If
        End Set
    End Property
    Private _centreID As System.Guid

    ''' <summary>
    ''' Guid comparison is by value. The default is Guid.Empty, the same as for Area and Department.
    ''' </summary>
    <DataMember()>
    Public Property Funding As System.Guid
        Get
            Return _funding
        End Get
        Set(value As System.Guid)
            If Object.Equals(_funding, value) = False Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _funding As System.Guid

    <DataMember()>
    Public Property Area As System.Guid
        Get
            Return _area
        End Get
        Set(value As System.Guid)
            If Object.Equals(_area, value) = False Then
                ChangeTracker.RecordOriginalValue("Area", _area)
                _area = value
                OnPropertyChanged("Area")
            End If
        End Set
    End Property
    Private _area As System.Guid

    <DataMember()>
    Public Property Department As System.Guid
        Get
            Return _department
        End Get
        Set(value As System.Guid)
            If Object.Equals(_department, value) = False Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                _department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _department As System.Guid

    ''' <summary>
    ''' This is the first of the five manager properties that GetDataboundProperties names.
    ''' </summary>
    <DataMember()>
    Public Property ManagerTitle As String
        Get
            Return _managerTitle
        End Get
        Set(value As String)
            If Object.Equals(_managerTitle, value) = False Then
                ChangeTracker.RecordOriginalValue("ManagerTitle", _managerTitle)
                _managerTitle = value
                OnPropertyChanged("ManagerTitle")
            End If
        End Set
    End Property
    Private _managerTitle As String

    <DataMember()>
    Public Property ManagerFirstName As String
        Get
            Return _managerFirstName
        End Get
        Set(value As String)
            If Object.Equals(_managerFirstName, value) = False Then
                ChangeTracker.RecordOriginalValue("ManagerFirstName", _managerFirstName)
                _managerFirstName = value
                OnPropertyChanged("ManagerFirstName")
            End If
        End Set
    End Property
    Private _managerFirstName As String

    <DataMember()>
    Public Property ManagerLastName As String
        Get
            Return _managerLastName
        End Get
        Set(value As String)
            If Object.Equals(_managerLastName, value) = False Then
                ChangeTracker.RecordOriginalValue("ManagerLastName", _managerLastName)
                _managerLastName = value
                OnPropertyChanged("ManagerLastName")
            End If
        End Set
    End Property
    Private _managerLastName As String

    <DataMember()>
    Public Property ManagerMobile As String
        Get
            Return _managerMobile
        End Get
        Set(value As String)
            If Object.Equals(_managerMobile, value) = False Then
                ChangeTracker.RecordOriginalValue("ManagerMobile", _managerMobile)
                _managerMobile = value
                OnPropertyChanged("ManagerMobile")
            End If
        End Set
    End Property
    Private _managerMobile As String

    <DataMember()>
    Public Property ManagerEmail As String
        Get
            Return _managerEmail
        End Get
        Set(value As String)
            If Object.Equals(_managerEmail, value) = False Then
                ChangeTracker.RecordOriginalValue("ManagerEmail", _managerEmail)
                _managerEmail = value
                OnPropertyChanged("ManagerEmail")
            End If
        End Set
    End Property
    Private _managerEmail As String

    ''' <summary>
    ''' Boolean values are boxed and compared by value, so assigning the current value again fires
    ''' nothing.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If Object.Equals(_archive, value) = False Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' Called by every primitive setter, and only after the new value is stored, so handlers
    ''' reading the property see the new value.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are left as they are, so editing a new or deleted object does not
        ' downgrade its state to Modified. Reading ChangeTracker here may create the tracker.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised even when the state was left unchanged.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged without touching the tracker state. No member of this class calls it;
    ''' derived classes can.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A DataMember, so the tracker travels with the object in DataContract serialization and in
    ''' Clone. It is read through this getter when written and assigned through the setter when read
    ''' back.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get

            ' Created lazily on first access, so this getter never returns Nothing, even on an
            ' object that was built without running any constructor.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooks the old tracker first, so that a tracker no longer attached to this object
            ' cannot clear its navigation properties later.
            If Not (_changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Assigning Nothing leaves the field empty; the next read through the getter creates
            ' and hooks a fresh tracker.
            If Not (_changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If

        End Set

    End Property
    ''' <summary>
    ''' Only formatter-based serializers honour this attribute. Under them the tracker is skipped
    ''' and recreated lazily on first access after loading.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker


    ''' <summary>
    ''' Runs only when the tracker reports a move to Deleted; every other state change is ignored
    ''' here.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Extensions"

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks. It has a Protected
    ''' getter and a Private setter, so derived classes can read it but only this class changes it.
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


    ''' <summary>
    ''' The serializer calls this before any member is read.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(
        context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' The serializer calls this after all members, including ChangeTracker, have been assigned.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(
        context As StreamingContext)
        IsDeserializing = False
        ' Reads through the getter, so if no tracker came in with the data a new one is created
        ' first, and then tracking is enabled on it.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Empty here, so a move to Deleted changes nothing else in this class; a derived class can
    ''' override it to clear related objects.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

    End Sub

#End Region

End Class

End Namespace
