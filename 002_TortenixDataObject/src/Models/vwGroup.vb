' Represents one row of group data, covering billing and ledger codes, area and department
' descriptions, teacher contact fields and an address, as a serializable object whose edits are
' recorded in an ObjectChangeTracker. Each property checks the new value against the stored one
' with Object.Equals, passes the old value to RecordOriginalValue, stores the new value and calls
' OnPropertyChanged. That method sets the tracker to Modified unless it is Added or Deleted, then
' raises PropertyChanged. The ChangeTracker getter builds the tracker on demand and hooks
' HandleObjectStateChanging, so a move to Deleted runs ClearNavigationProperties. Clone
' round-trips the object through a DataContractSerializer, and OnDeserializedMethod turns tracking
' on after members are restored.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

Namespace Models


''' <summary>
''' Serializable lets runtime formatters handle the type, while DataContract with IsReference:=True
''' governs the data-contract serializer used by Clone. That serializer keeps object identity, so a
''' shared or cyclic reference is written once.
''' </summary>
<Serializable(), DataContract(IsReference:=True)>
Public Class vwGroup
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' EntityKey follows the GroupId field, so reassigning GroupId changes the value reported here.
    ''' </summary>
    Public Function EntityKey() As Global.System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _GroupId
    End Function

    ''' <summary>
    ''' Returns one constant for every instance, so the record key carries nothing from the data
    ''' held.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' A new list is built per call, so changes a caller makes do not carry into later calls. It
    ''' names seven properties: the nullable default activity rate, the nullable teacher id and five
    ''' teacher text fields.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim result As New List(Of String)
        result.Add("DefaultActivityRate")
        result.Add("TeacherID")
        result.Add("TeacherTitle")
        result.Add("TeacherFirstName")
        result.Add("TeacherLastName")
        result.Add("TeacherEmail")
        result.Add("TeacherMobile")
        Return result
    End Function

    ''' <summary>
    ''' Gives Nothing for every name, so no foreign-key property maps to a parent entity type here.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim key As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' This method and RemoveEntityFromCollection both answer False for any entity, so no related
    ''' entity is ever added to or removed from a collection through this class.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy through a serialize-then-read round trip. The serializer writes every
    ''' DataMember property into memory, the stream is rewound so ReadObject starts at the
    ''' beginning, and the result is cast back to vwGroup. The copy runs OnDeserializingMethod and
    ''' OnDeserializedMethod, so its tracking ends up on whatever the source's setting was.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vwGroup))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vwGroup)
        End Using
    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' Declared in the short property form: the Set block has no parameter list, so VB supplies an
    ''' implicit Boolean parameter named value, which the body uses.
    ''' </summary>
    <DataMember()> _
    Public Property Chargeable As Boolean
        Get
            Return _Chargeable
        End Get
        Set
            ' Boolean values are boxed for Object.Equals and compared by value. Assigning True
            ' over True is therefore ignored, while True over False records False as the original
            ' and raises the event.
            If Not Object.Equals(_Chargeable, value) Then
                ChangeTracker.RecordOriginalValue("Chargeable", _Chargeable)
                _Chargeable = value
                OnPropertyChanged("Chargeable")
            End If
        End Set
    End Property
    Private _Chargeable As Boolean

    <DataMember()> _
    Public Property GAEnabled As Boolean
        Get
            Return _GAEnabled
        End Get
        Set
            If Not Object.Equals(_GAEnabled, value) Then
                ChangeTracker.RecordOriginalValue("GAEnabled", _GAEnabled)
                _GAEnabled = value
                OnPropertyChanged("GAEnabled")
            End If
        End Set
    End Property
    Private _GAEnabled As Boolean

    ''' <summary>
    ''' Strings compare by content through Object.Equals, ordinally and case-sensitively, so
    ''' changing only the casing of the text counts as an edit and is recorded.
    ''' </summary>
    <DataMember()> _
    Public Property BillingTypeDsc() As String
        Get
            Return _BillingTypeDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_BillingTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("BillingTypeDsc", _BillingTypeDsc)
                _BillingTypeDsc = value
                OnPropertyChanged("BillingTypeDsc")
            End If
        End Set
    End Property
    Private _BillingTypeDsc As String

    <DataMember()> _
    Public Property FundingDsc() As String
        Get
            Return _FundingDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_FundingDsc, value) Then
                ChangeTracker.RecordOriginalValue("FundingDsc", _FundingDsc)
                _FundingDsc = value
                OnPropertyChanged("FundingDsc")
            End If
        End Set
    End Property
    Private _FundingDsc As String

    <DataMember()> _
    Public Property AreaDsc() As String
        Get
            Return _AreaDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_AreaDsc, value) Then
                ChangeTracker.RecordOriginalValue("AreaDsc", _AreaDsc)
                _AreaDsc = value
                OnPropertyChanged("AreaDsc")
            End If
        End Set
    End Property
    Private _AreaDsc As String

    <DataMember()> _
    Public Property DepartmentDsc() As String
        Get
            Return _DepartmentDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_DepartmentDsc, value) Then
                ChangeTracker.RecordOriginalValue("DepartmentDsc", _DepartmentDsc)
                _DepartmentDsc = value
                OnPropertyChanged("DepartmentDsc")
            End If
        End Set
    End Property
    Private _DepartmentDsc As String

    ''' <summary>
    ''' Department, like Area, Funding, GroupId, Genre, BillingType, VATCode and LedgerCodeID, is a
    ''' non-nullable Guid. It cannot hold Nothing, and an object never assigned holds the Guid
    ''' default.
    ''' </summary>
    <DataMember()> _
    Public Property Department() As Global.System.Guid
        Get
            Return _Department
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_Department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _Department)
                _Department = value
                OnPropertyChanged("Department")
            End If
        End Set
    End Property
    Private _Department As Global.System.Guid

    <DataMember()> _
    Public Property Area() As Global.System.Guid
        Get
            Return _Area
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_Area, value) Then
                ChangeTracker.RecordOriginalValue("Area", _Area)
                _Area = value
                OnPropertyChanged("Area")
            End If
        End Set
    End Property
    Private _Area As Global.System.Guid

    <DataMember()> _
    Public Property Funding() As Global.System.Guid
        Get
            Return _Funding
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_Funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _Funding)
                _Funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _Funding As Global.System.Guid

    ''' <summary>
    ''' Nullable(Of Guid) boxes to Nothing when empty, so clearing an already empty rate is ignored.
    ''' Setting a rate over an empty one gives the tracker Nothing as the original value.
    ''' </summary>
    <DataMember()> _
    Public Property DefaultActivityRate() As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _DefaultActivityRate
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_DefaultActivityRate, value) Then
                ChangeTracker.RecordOriginalValue("DefaultActivityRate", _DefaultActivityRate)
                _DefaultActivityRate = value
                OnPropertyChanged("DefaultActivityRate")
            End If
        End Set
    End Property
    Private _DefaultActivityRate As Global.System.Nullable(Of Global.System.Guid)

    ''' <summary>
    ''' GroupId backs EntityKey, so an assignment here also alters the identity reported through
    ''' IObjectWithChangeTracker, and it is recorded like any other edit.
    ''' </summary>
    <DataMember()> _
    Public Property GroupId() As Global.System.Guid
        Get
            Return _GroupId
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_GroupId, value) Then
                ChangeTracker.RecordOriginalValue("GroupId", _GroupId)
                _GroupId = value
                OnPropertyChanged("GroupId")
            End If
        End Set
    End Property
    Private _GroupId As Global.System.Guid

    <DataMember()> _
    Public Property Genre() As Global.System.Guid
        Get
            Return _Genre
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_Genre, value) Then
                ChangeTracker.RecordOriginalValue("Genre", _Genre)
                _Genre = value
                OnPropertyChanged("Genre")
            End If
        End Set
    End Property
    Private _Genre As Global.System.Guid

    <DataMember()> _
    Public Property BillingType() As Global.System.Guid
        Get
            Return _BillingType
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_BillingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _BillingType)
                _BillingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _BillingType As Global.System.Guid

    <DataMember()> _
    Public Property VATCode() As Global.System.Guid
        Get
            Return _VATCode
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_VATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _VATCode)
                _VATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
    Private _VATCode As Global.System.Guid

    <DataMember()> _
    Public Property LedgerCodeID() As Global.System.Guid
        Get
            Return _LedgerCodeID
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_LedgerCodeID, value) Then
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _LedgerCodeID)
                _LedgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property
    Private _LedgerCodeID As Global.System.Guid

    ''' <summary>
    ''' TeacherID and the five teacher text fields after ContactName are among the names
    ''' GetDataboundProperties lists; ContactName itself is not.
    ''' </summary>
    <DataMember()>
    Public Property TeacherID As Global.System.Nullable(Of Global.System.Guid)
        Get
            Return _TeacherID
        End Get
        Set(value As Global.System.Nullable(Of Global.System.Guid))
            If Not Object.Equals(_TeacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _TeacherID)
                _TeacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _TeacherID As Global.System.Nullable(Of Global.System.Guid)

    <DataMember()> _
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(value As String)
            If Not Object.Equals(_ContactName, value) Then
                ChangeTracker.RecordOriginalValue("ContactName", _ContactName)
                _ContactName = value
                OnPropertyChanged("ContactName")
            End If
        End Set
    End Property
    Private _ContactName As String

    <DataMember()>
    Public Property TeacherTitle() As String
        Get
            Return _TeacherTitle
        End Get
        Set(value As String)
            If Not Object.Equals(_TeacherTitle, value) Then
                ChangeTracker.RecordOriginalValue("TeacherTitle", _TeacherTitle)
                _TeacherTitle = value
                OnPropertyChanged("TeacherTitle")
            End If
        End Set
    End Property
    Private _TeacherTitle As String

    <DataMember()>
    Public Property TeacherFirstName() As String
        Get
            Return _TeacherFirstName
        End Get
        Set(value As String)
            If Not Object.Equals(_TeacherFirstName, value) Then
                ChangeTracker.RecordOriginalValue("TeacherFirstName", _TeacherFirstName)
                _TeacherFirstName = value
                OnPropertyChanged("TeacherFirstName")
            End If
        End Set
    End Property
    Private _TeacherFirstName As String

    <DataMember()>
    Public Property TeacherLastName() As String
        Get
            Return _TeacherLastName
        End Get
        Set(value As String)
            If Not Object.Equals(_TeacherLastName, value) Then
                ChangeTracker.RecordOriginalValue("TeacherLastName", _TeacherLastName)
                _TeacherLastName = value
                OnPropertyChanged("TeacherLastName")
            End If
        End Set
    End Property
    Private _TeacherLastName As String

    <DataMember()> _
    Public Property TeacherEmail() As String
        Get
            Return _TeacherEmail
        End Get
        Set(value As String)
            If Not Object.Equals(_TeacherEmail, value) Then
                ChangeTracker.RecordOriginalValue("TeacherEmail", _TeacherEmail)
                _TeacherEmail = value
                OnPropertyChanged("TeacherEmail")
            End If
        End Set
    End Property
    Private _TeacherEmail As String

    <DataMember()> _
    Public Property TeacherMobile() As String
        Get
            Return _TeacherMobile
        End Get
        Set(value As String)
            If Not Object.Equals(_TeacherMobile, value) Then
                ChangeTracker.RecordOriginalValue("TeacherMobile", _TeacherMobile)
                _TeacherMobile = value
                OnPropertyChanged("TeacherMobile")
            End If
        End Set
    End Property
    Private _TeacherMobile As String

    <DataMember()> _
    Public Property LandLine1() As String
        Get
            Return _LandLine1
        End Get
        Set(value As String)
            If Not Object.Equals(_LandLine1, value) Then
                ChangeTracker.RecordOriginalValue("LandLine1", _LandLine1)
                _LandLine1 = value
                OnPropertyChanged("LandLine1")
            End If
        End Set
    End Property
    Private _LandLine1 As String

    ''' <summary>
    ''' The address fields from here to Country each record and notify independently. Updating
    ''' several lines produces one RecordOriginalValue call and one PropertyChanged event per line
    ''' that actually changed.
    ''' </summary>
    <DataMember()> _
    Public Property AddressLine1() As String
        Get
            Return _AddressLine1
        End Get
        Set(value As String)
            If Not Object.Equals(_AddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine1", _AddressLine1)
                _AddressLine1 = value
                OnPropertyChanged("AddressLine1")
            End If
        End Set
    End Property
    Private _AddressLine1 As String

    <DataMember()> _
    Public Property AddressLine2() As String
        Get
            Return _AddressLine2
        End Get
        Set(value As String)
            If Not Object.Equals(_AddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("AddressLine2", _AddressLine2)
                _AddressLine2 = value
                OnPropertyChanged("AddressLine2")
            End If
        End Set
    End Property
    Private _AddressLine2 As String

    <DataMember()> _
    Public Property Town() As String
        Get
            Return _Town
        End Get
        Set(value As String)
            If Not Object.Equals(_Town, value) Then
                ChangeTracker.RecordOriginalValue("Town", _Town)
                _Town = value
                OnPropertyChanged("Town")
            End If
        End Set
    End Property
    Private _Town As String

    <DataMember()> _
    Public Property County() As String
        Get
            Return _County
        End Get
        Set(value As String)
            If Not Object.Equals(_County, value) Then
                ChangeTracker.RecordOriginalValue("County", _County)
                _County = value
                OnPropertyChanged("County")
            End If
        End Set
    End Property
    Private _County As String

    <DataMember()> _
    Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(value As String)
            If Not Object.Equals(_PostCode, value) Then
                ChangeTracker.RecordOriginalValue("PostCode", _PostCode)
                _PostCode = value
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property
    Private _PostCode As String

    <DataMember()> _
    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(value As String)
            If Not Object.Equals(_Country, value) Then
                ChangeTracker.RecordOriginalValue("Country", _Country)
                _Country = value
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    Private _Country As String

    <DataMember()> _
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(value As String)
            If Not Object.Equals(_Email, value) Then
                ChangeTracker.RecordOriginalValue("Email", _Email)
                _Email = value
                OnPropertyChanged("Email")
            End If
        End Set
    End Property
    Private _Email As String

    ''' <summary>
    ''' Archive uses Global.System.Boolean, the same type as Boolean on Chargeable, so it compares
    ''' and records the same way.
    ''' </summary>
    <DataMember()> _
    Public Property Archive() As Global.System.Boolean
        Get
            Return _Archive
        End Get
        Set(value As Global.System.Boolean)
            If Not Object.Equals(_Archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _Archive)
                _Archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _Archive As Global.System.Boolean

#End Region

#Region "Change Tracking"

    ''' <summary>
    ''' An edit moves any state other than Added or Deleted to Modified. For example, a row whose
    ''' Town changes from one text to another moves to Modified, while a row already in Added stays
    ''' Added. PropertyChanged is raised after the state update in every case, so listeners see the
    ''' new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Unlike OnPropertyChanged, this only notifies listeners and leaves the tracker state as it
    ''' is.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is Private but implements INotifyPropertyChanged.PropertyChanged, so subscribers
    ''' reach it only through the interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter reads this property, so the first edit, or any read, creates the tracker and
    ''' hooks HandleObjectStateChanging. The setter hooks the handler to any tracker assigned from
    ''' outside, including one restored by deserialization.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaching from the previous tracker keeps a replaced tracker from driving
            ' ClearNavigationProperties on this object. It also prevents duplicate handlers when
            ' the same tracker is assigned twice.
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
    ''' NonSerialized applies to runtime formatters through Serializable. The data-contract
    ''' serializer ignores it and carries the tracker through the ChangeTracker property, which is a
    ''' DataMember.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Ignores every state change except one into Deleted.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Readable by derived classes but settable only within this class, where the two
    ''' deserialization callbacks set and clear it.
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

    ''' <summary>
    ''' Called before any data member is assigned, so IsDeserializing stays True while the property
    ''' setters run during deserialization.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Called once all members are in place: it clears the flag and enables tracking, and the
    ''' getter creates a fresh tracker if the stream held none.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Empty and Overridable, so a delete transition clears nothing unless a derived class supplies
    ''' a body.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region

End Class

End Namespace
