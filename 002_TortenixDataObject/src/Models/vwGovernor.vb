' Holds one governor record as a change-tracked entity that can be serialized by data contract,
' and it is keyed by the Governor Guid. Each of the many property setters follows one pattern:
' skip equal values, record the old value on the shared ObjectChangeTracker, store the new value,
' then call OnPropertyChanged. OnPropertyChanged promotes the tracker state to Modified unless it
' is Added or Deleted, then raises PropertyChanged. The tracker is lazily created and has
' HandleObjectStateChanging attached whenever it is created or replaced. The deserialization
' callbacks run around every read, including Clone's round trip, and turn tracking back on at the
' end.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    '''<summary>
    ''' No Metadata Documentation available.
    '''</summary>
    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class vwGovernor
        Implements IObjectWithChangeTracker, INotifyPropertyChanged



        ''' <summary>
        ''' Returns the Governor backing field, so the key follows the Governor setter immediately
        ''' and never reads ChangeTracker.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _governor
        End Function
        ''' <summary>
        ''' Always returns an empty string, whatever the current property values are.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""

        End Function
        ''' <summary>
        ''' Builds a new list on each call holding five property names, and callers may modify the
        ''' result without affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Result As New List(Of String)
            ' Four of the listed properties are Nullable(Of Date) or Nullable(Of Guid), and
            ' EthnicGroupDsc is a String. Each name must match its property's spelling exactly for
            ' name-based lookups to succeed.
            Result.Add("DOB")
            Result.Add("EthnicGroup")
            Result.Add("EthnicGroupDsc")
            Result.Add("DBSCheck")
            Result.Add("DBSCheckSubmit")
            Return Result

        End Function


        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim propName As String
            ' ToLower is called on the argument, so a Nothing name raises NullReferenceException
            ' before the Select runs.
            propName = ForeignKeyPropertyName.ToLower

            ' Every name, in any letter case, falls through to Case Else, so this entity reports
            ' no parent type for any foreign key.
            Select Case propName
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Always an empty string.
            Return ""

        End Function
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            ' GetType needs a non-Nothing entity, and every type reaches Case Else, so nothing is
            ' added and False is returned.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            ' Same shape as AddEntityToCollection: it requires a non-Nothing entity and returns
            ' False for every type.
            Select Case Entity.GetType
                Case Else
                    Return False
            End Select
        End Function


        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Writes all DataMember members, ChangeTracker included, and reads them into a
            ' separate instance. The copy goes through OnDeserializingMethod and
            ' OnDeserializedMethod like any other read.
            Dim dcs As New Runtime.Serialization.DataContractSerializer(GetType(vwGovernor))
            Using ms As New IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ' Rewinding is required, because after WriteObject the position sits at the end
                ' and ReadObject would find nothing to read.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), vwGovernor)
            End Using

        End Function


        <DataMember()>
        Public Property NINumber() As String
            Get
                Return _nINumber
            End Get
            Set(ByVal value As String)
                ' Object.Equals compares strings by value, so reassigning an identical string
                ' records nothing and raises no event. Nothing versus "" is still treated as a
                ' change.
                If (Not Object.Equals(_nINumber, value)) Then
                    ' The pre-change value is recorded first, and swapping this line with the
                    ' assignment would store the new value as the original.
                    ChangeTracker.RecordOriginalValue("NINumber", _nINumber)
                    _nINumber = value
                    OnPropertyChanged("NINumber")
                End If
            End Set
        End Property
        Private _nINumber As String

        <DataMember()>
        Public Property RegisteredDisabled() As Boolean
            Get
                Return _registeredDisabled
            End Get
            Set(ByVal value As Boolean)
                ' Both Booleans are boxed and compared by value. Example: with the field at its
                ' default False, assigning False is skipped, while assigning True records False
                ' and marks the entity Modified.
                If (Not Object.Equals(_registeredDisabled, value)) Then
                    ChangeTracker.RecordOriginalValue("RegisteredDisabled", _registeredDisabled)
                    _registeredDisabled = value
                    OnPropertyChanged("RegisteredDisabled")
                End If
            End Set
        End Property
        Private _registeredDisabled As Boolean

        <DataMember()>
        Public Property DisabilityNumber() As String
            Get
                Return _disabilityNumber
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_disabilityNumber, value)) Then
                    ChangeTracker.RecordOriginalValue("DisabilityNumber", _disabilityNumber)
                    _disabilityNumber = value
                    OnPropertyChanged("DisabilityNumber")
                End If
            End Set
        End Property
        Private _disabilityNumber As String

        <DataMember()>
        Public Property Impairment() As Boolean
            Get
                Return _impairment
            End Get
            Set(ByVal value As Boolean)
                ' Same Boolean rule as RegisteredDisabled: only a real flip between False and True
                ' reaches the tracker and the event.
                If (Not Object.Equals(_impairment, value)) Then
                    ChangeTracker.RecordOriginalValue("Impairment", _impairment)
                    _impairment = value
                    OnPropertyChanged("Impairment")
                End If
            End Set
        End Property
        Private _impairment As Boolean

        <DataMember()>
        Public Property Title() As String
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_title, value)) Then
                    ChangeTracker.RecordOriginalValue("Title", _title)
                    _title = value
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property
        Private _title As String

        <DataMember()>
        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                ' Each string property below repeats this guard-record-assign-notify order.
                ' Changing one setter's order would make that property behave differently from the
                ' rest in tracking.
                If (Not Object.Equals(_firstName, value)) Then
                    ChangeTracker.RecordOriginalValue("FirstName", _firstName)
                    _firstName = value
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        Private _firstName As String

        <DataMember()>
        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_middleName, value)) Then
                    ChangeTracker.RecordOriginalValue("MiddleName", _middleName)
                    _middleName = value
                    OnPropertyChanged("MiddleName")
                End If
            End Set
        End Property
        Private _middleName As String

        <DataMember()>
        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_lastName, value)) Then
                    ChangeTracker.RecordOriginalValue("LastName", _lastName)
                    _lastName = value
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        Private _lastName As String

        <DataMember()>
        Public Property KnownAs() As String
            Get
                Return _knownAs
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_knownAs, value)) Then
                    ChangeTracker.RecordOriginalValue("KnownAs", _knownAs)
                    _knownAs = value
                    OnPropertyChanged("KnownAs")
                End If
            End Set
        End Property
        Private _knownAs As String

        <DataMember()>
        Public Property Email() As String
            Get
                Return _email
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_email, value)) Then
                    ChangeTracker.RecordOriginalValue("Email", _email)
                    _email = value
                    OnPropertyChanged("Email")
                End If
            End Set
        End Property
        Private _email As String

        <DataMember()>
        Public Property WebSiteURL() As String
            Get
                Return _webSiteURL
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_webSiteURL, value)) Then
                    ChangeTracker.RecordOriginalValue("WebSiteURL", _webSiteURL)
                    _webSiteURL = value
                    OnPropertyChanged("WebSiteURL")
                End If
            End Set
        End Property
        Private _webSiteURL As String

        <DataMember()>
        Public Property LandLine1() As String
            Get
                Return _landLine1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_landLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)
                    _landLine1 = value
                    OnPropertyChanged("LandLine1")
                End If
            End Set
        End Property
        Private _landLine1 As String

        <DataMember()>
        Public Property LandLine2() As String
            Get
                Return _landLine2
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_landLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)
                    _landLine2 = value
                    OnPropertyChanged("LandLine2")
                End If
            End Set
        End Property
        Private _landLine2 As String

        <DataMember()>
        Public Property Mobile1() As String
            Get
                Return _mobile1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_mobile1, value)) Then
                    ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)
                    _mobile1 = value
                    OnPropertyChanged("Mobile1")
                End If
            End Set
        End Property
        Private _mobile1 As String

        <DataMember()>
        Public Property Mobile2() As String
            Get
                Return _mobile2
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_mobile2, value)) Then
                    ChangeTracker.RecordOriginalValue("Mobile2", _mobile2)
                    _mobile2 = value
                    OnPropertyChanged("Mobile2")
                End If
            End Set
        End Property
        Private _mobile2 As String

        <DataMember()>
        Public Property FaxNo() As String
            Get
                Return _faxNo
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_faxNo, value)) Then
                    ChangeTracker.RecordOriginalValue("FaxNo", _faxNo)
                    _faxNo = value
                    OnPropertyChanged("FaxNo")
                End If
            End Set
        End Property
        Private _faxNo As String

        <DataMember()>
        Public Property AddressLine1() As String
            Get
                Return _addressLine1
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_addressLine1, value)) Then
                    ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)
                    _addressLine1 = value
                    OnPropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        Private _addressLine1 As String

        <DataMember()>
        Public Property AddressLine2() As String
            Get
                Return _addressLine2
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_addressLine2, value)) Then
                    ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)
                    _addressLine2 = value
                    OnPropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        Private _addressLine2 As String

        <DataMember()>
        Public Property Town() As String
            Get
                Return _town
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_town, value)) Then
                    ChangeTracker.RecordOriginalValue("Town", _town)
                    _town = value
                    OnPropertyChanged("Town")
                End If
            End Set
        End Property
        Private _town As String

        <DataMember()>
        Public Property County() As String
            Get
                Return _county
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_county, value)) Then
                    ChangeTracker.RecordOriginalValue("County", _county)
                    _county = value
                    OnPropertyChanged("County")
                End If
            End Set
        End Property
        Private _county As String

        <DataMember()>
        Public Property PostCode() As String
            Get
                Return _postCode
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_postCode, value)) Then
                    ChangeTracker.RecordOriginalValue("PostCode", _postCode)
                    _postCode = value
                    OnPropertyChanged("PostCode")
                End If
            End Set
        End Property
        Private _postCode As String

        <DataMember()>
        Public Property Country() As String
            Get
                Return _country
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_country, value)) Then
                    ChangeTracker.RecordOriginalValue("Country", _country)
                    _country = value
                    OnPropertyChanged("Country")
                End If
            End Set
        End Property
        Private _country As String

        <DataMember()>
        Public Property Position() As String
            Get
                Return _position
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_position, value)) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As String

        <DataMember()>
        Public Property CreatedDate() As Date
            Get
                Return _createdDate
            End Get
            Set(ByVal value As Date)
                ' Date is a value type, so this field starts at the default Date value rather than
                ' Nothing, and the equality test compares the boxed dates by value.
                If (Not Object.Equals(_createdDate, value)) Then
                    ChangeTracker.RecordOriginalValue("CreatedDate", _createdDate)
                    _createdDate = value
                    OnPropertyChanged("CreatedDate")
                End If
            End Set
        End Property
        Private _createdDate As Date

        <DataMember()>
        Public Property Governor() As Guid
            Get
                Return _governor
            End Get
            Set(ByVal value As Guid)
                ' This setter also changes what EntityKey returns, and the old key is recorded
                ' like any other property before it is replaced.
                If (Not Object.Equals(_governor, value)) Then
                    ChangeTracker.RecordOriginalValue("Governor", _governor)
                    _governor = value
                    OnPropertyChanged("Governor")
                End If
            End Set
        End Property
        Private _governor As Guid

        <DataMember()>
        Public Property WorkEmail() As String
            Get
                Return _workEmail
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_workEmail, value)) Then
                    ChangeTracker.RecordOriginalValue("WorkEmail", _workEmail)
                    _workEmail = value
                    OnPropertyChanged("WorkEmail")
                End If
            End Set
        End Property
        Private _workEmail As String

        <DataMember()>
        Public Property Gender() As String
            Get
                Return _gender
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_gender, value)) Then
                    ChangeTracker.RecordOriginalValue("Gender", _gender)
                    _gender = value
                    OnPropertyChanged("Gender")
                End If
            End Set
        End Property
        Private _gender As String

        <DataMember()>
        Public Property DOB() As Nullable(Of Date)
            Get
                Return _dOB
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' For Nullable(Of Date), Object.Equals treats two empty values as equal. Assigning
                ' Nothing when DOB already has no value is skipped, while Nothing to a real date,
                ' or between two different dates, is recorded.
                If (Not Object.Equals(_dOB, value)) Then
                    ChangeTracker.RecordOriginalValue("DOB", _dOB)
                    _dOB = value
                    OnPropertyChanged("DOB")
                End If
            End Set
        End Property
        Private _dOB As Nullable(Of Date)

        <DataMember()>
        Public Property EthnicGroup() As Nullable(Of Guid)
            Get
                Return _ethnicGroup
            End Get
            Set(ByVal value As Nullable(Of Guid))
                ' The Nullable(Of Guid) equality follows the DOB rule: two empty values match, and
                ' an empty value against a real Guid differs.
                If (Not Object.Equals(_ethnicGroup, value)) Then
                    ChangeTracker.RecordOriginalValue("EthnicGroup", _ethnicGroup)
                    _ethnicGroup = value
                    OnPropertyChanged("EthnicGroup")
                End If
            End Set
        End Property
        Private _ethnicGroup As Nullable(Of Guid)

        <DataMember()>
        Public Property EthnicGroupDsc() As String
            Get
                Return _ethnicGroupDsc
            End Get
            Set(ByVal value As String)
                ' Nothing or "" in EthnicGroupDsc is stored independently of EthnicGroup, because
                ' neither setter touches the other field.
                If (Not Object.Equals(_ethnicGroupDsc, value)) Then
                    ChangeTracker.RecordOriginalValue("EthnicGroupDsc", _ethnicGroupDsc)
                    _ethnicGroupDsc = value
                    OnPropertyChanged("EthnicGroupDsc")
                End If
            End Set
        End Property
        Private _ethnicGroupDsc As String

        <DataMember()>
        Public Property Occupation() As String
            Get
                Return _occupation
            End Get
            Set(ByVal value As String)
                If (Not Object.Equals(_occupation, value)) Then
                    ChangeTracker.RecordOriginalValue("Occupation", _occupation)
                    _occupation = value
                    OnPropertyChanged("Occupation")
                End If
            End Set
        End Property
        Private _occupation As String

        <DataMember()>
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If (Not Object.Equals(_archive, value)) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

        <DataMember()>
        Public Property DBSCheck() As Nullable(Of Date)
            Get
                Return _dBSCheck
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Same nullable rule as DOB. Clearing a set date to Nothing records the old date
                ' and notifies.
                If (Not Object.Equals(_dBSCheck, value)) Then
                    ChangeTracker.RecordOriginalValue("DBSCheck", _dBSCheck)
                    _dBSCheck = value
                    OnPropertyChanged("DBSCheck")
                End If
            End Set
        End Property
        Private _dBSCheck As Nullable(Of Date)

        <DataMember()>
        Public Property DBSCheckSubmit() As Nullable(Of Date)
            Get
                Return _dBSCheckSubmit
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Follows the DBSCheck pattern, and the two fields are not compared with or
                ' constrained by each other anywhere in this class.
                If (Not Object.Equals(_dBSCheckSubmit, value)) Then
                    ChangeTracker.RecordOriginalValue("DBSCheckSubmit", _dBSCheckSubmit)
                    _dBSCheckSubmit = value
                    OnPropertyChanged("DBSCheckSubmit")
                End If
            End Set
        End Property
        Private _dBSCheckSubmit As Nullable(Of Date)

        <DataMember()>
        Public Property Expr1() As String
            Get
                Return _expr1
            End Get
            Set(ByVal value As String)
                ' Expr1 is an ordinary tracked string with the same equality, recording and
                ' notification steps as the other string properties.
                If (Not Object.Equals(_expr1, value)) Then
                    ChangeTracker.RecordOriginalValue("Expr1", _expr1)
                    _expr1 = value
                    OnPropertyChanged("Expr1")
                End If
            End Set
        End Property
        Private _expr1 As String

#Region "Property Changed Notification"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Example: the first edit on an Unchanged entity sets Modified, while later edits
            ' leave Modified as it is. Added and Deleted entities keep their state however many
            ' properties change.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised after the state update, so a handler reading ChangeTracker.State already sees
            ' the result of this edit.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state, unlike OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Private event: subscribers attach only through an INotifyPropertyChanged reference to
        ''' this object.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Change Tracking"

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker _
            Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazy creation guarantees a non-Nothing tracker for every setter, even on a
                ' freshly constructed or field-deserialized instance.
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is removed from the old tracker first, so replacing the tracker
                ' leaves no stale subscription calling back into this entity.
                If (_changeTracker IsNot Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Nothing is accepted, and the getter then builds and wires a new tracker the next
                ' time it is read.
                If (_changeTracker IsNot Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' Field-based formatters skip this field, so after such a read the getter creates a fresh
        ''' tracker. The DataContractSerializer instead goes through the ChangeTracker property and
        ''' its DataMember.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted triggers cleanup, and ClearNavigationProperties is
            ' empty here, so the call has no effect in this class.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region "Deserialization Handling"
        ''' <summary>
        '''     Tracks whether this entity object is currently being deserialized from a stream.
        '''     If so, relationship fixup should be skipped, since the related object instances
        '''     will be created separately.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        '' <summary>
        ''     This method is called when the object is deserializing.
        '' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set before any member is assigned during a read, so IsDeserializing stays True while
            ' the serializer fills the properties.
            IsDeserializing = True
        End Sub

        '' <summary>
        ''     This method is called when deserialization is complete.
        '' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Cleared first, so the entity behaves as a normal instance once the read completes.
            IsDeserializing = False
            ' Going through the property means a tracker is created if the stream supplied none,
            ' so enabling tracking never dereferences Nothing.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
#End Region

#Region "Navigation Properties"

        ''' <summary>
        '''     Nulls out all navigation properties
        '''     that are on the other end of a foreign key relationship
        '''     (Many-to-One / One-to-One where this entity holds the primary key).
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            '' This entity does not contain any navigation properties that hold a foreign key.
        End Sub

#End Region

    End Class


End Namespace
