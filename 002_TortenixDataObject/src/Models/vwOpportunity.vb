' Holds one flat record that combines opportunity, opportunity line, account, user and contact
' fields, and tracks edits made to it. Every property setter ignores assignments equal to the
' current value. Otherwise it passes the old value to the change tracker under the property's
' name, stores the new value, and then calls OnPropertyChanged, which moves the tracker state to
' Modified and raises PropertyChanged. The tracker is created on first use and subscribed so that
' a move to Deleted calls ClearNavigationProperties. Clone copies the object by serializing it
' with DataContractSerializer and reading it back, and the deserialization callbacks switch change
' tracking on once loading has finished.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Models
    ''' <summary>
    ''' DataContractSerializer writes only members marked DataMember, and IsReference:=True makes it
    ''' keep object identity, so an instance reached twice in one graph is written once and read
    ''' back as one shared object. Serializable is a separate opt-in for formatters that read fields
    ''' directly.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    Public Class vwOpportunity
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        ''' <summary>
        ''' Backing field for Opportunity, and also the value that EntityKey returns.
        ''' </summary>
        Private _opportunity As Guid
        <DataMember>
        Public Property Opportunity() As Guid
            Get
                Return _opportunity
            End Get
            Set(ByVal value As Guid)
                ' Unqualified Equals here is the shared Object.Equals(Object, Object), so both
                ' Guids are boxed and compared by value; assigning the current Guid again records
                ' nothing and raises no event.
                If Not Equals(_opportunity, value) Then
                    ' The original value is recorded before the field is overwritten, so the
                    ' tracker receives the old value; swapping these two lines would record the
                    ' new value as the original.
                    ChangeTracker.RecordOriginalValue("Opportunity", _opportunity)
                    _opportunity = value
                    ' Raised after the field is assigned, so handlers that read the property get
                    ' the new value.
                    OnPropertyChanged("Opportunity")
                End If
            End Set
        End Property

        Private _opportunityDsc As String
        <DataMember>
        Public Property OpportunityDsc() As String
            Get
                Return _opportunityDsc
            End Get
            Set(ByVal value As String)
                ' String equality is ordinal and case-sensitive, so a change in letter case alone
                ' counts as a change and is tracked.
                If Not Equals(_opportunityDsc, value) Then
                    ChangeTracker.RecordOriginalValue("OpportunityDsc", _opportunityDsc)
                    _opportunityDsc = value
                    OnPropertyChanged("OpportunityDsc")
                End If
            End Set
        End Property

        Private _createDate As Date
        <DataMember>
        Public Property CreateDate() As Date
            Get
                Return _createDate
            End Get
            Set(ByVal value As Date)
                ' DateTime equality compares only ticks and ignores Kind, so assigning the same
                ' instant with a different Kind is treated as no change and is not recorded.
                If Not Equals(_createDate, value) Then
                    ChangeTracker.RecordOriginalValue("CreateDate", _createDate)
                    _createDate = value
                    OnPropertyChanged("CreateDate")
                End If
            End Set
        End Property

        Private _expectedCloseDate As Date?
        <DataMember>
        Public Property ExpectedCloseDate() As Date?
            Get
                Return _expectedCloseDate
            End Get
            Set(ByVal value As Date?)
                ' A Date? with no value boxes to Nothing, and Equals(Nothing, Nothing) is True, so
                ' clearing an already empty date records nothing; going from a date to Nothing, or
                ' back, does count as a change.
                If Not Equals(_expectedCloseDate, value) Then
                    ' The recorded original may be Nothing when the date was previously empty.
                    ChangeTracker.RecordOriginalValue("ExpectedCloseDate", _expectedCloseDate)
                    _expectedCloseDate = value
                    OnPropertyChanged("ExpectedCloseDate")
                End If
            End Set
        End Property

        Private _closeDate As Date?
        <DataMember>
        Public Property CloseDate() As Date?
            Get
                Return _closeDate
            End Get
            Set(ByVal value As Date?)
                If Not Equals(_closeDate, value) Then
                    ChangeTracker.RecordOriginalValue("CloseDate", _closeDate)
                    _closeDate = value
                    OnPropertyChanged("CloseDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Byte holds only 0 to 255; a caller converting a wider value, for example CByte(300),
        ''' gets an OverflowException before this setter runs.
        ''' </summary>
        Private _pipeline As Byte
        <DataMember>
        Public Property Pipeline() As Byte
            Get
                Return _pipeline
            End Get
            Set(ByVal value As Byte)
                If Not Equals(_pipeline, value) Then
                    ChangeTracker.RecordOriginalValue("Pipeline", _pipeline)
                    _pipeline = value
                    OnPropertyChanged("Pipeline")
                End If
            End Set
        End Property

        Private _status As Byte
        <DataMember>
        Public Property Status() As Byte
            Get
                Return _status
            End Get
            Set(ByVal value As Byte)
                If Not Equals(_status, value) Then
                    ChangeTracker.RecordOriginalValue("Status", _status)
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        Private _statusDsc As String
        <DataMember>
        Public Property StatusDsc() As String
            Get
                Return _statusDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_statusDsc, value) Then
                    ChangeTracker.RecordOriginalValue("StatusDsc", _statusDsc)
                    _statusDsc = value
                    OnPropertyChanged("StatusDsc")
                End If
            End Set
        End Property

        Private _opportunityDiscountPercentage As Single
        <DataMember>
        Public Property OpportunityDiscountPercentage() As Single
            Get
                Return _opportunityDiscountPercentage
            End Get
            Set(ByVal value As Single)
                ' Single.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0, so assigning
                ' either of these over its counterpart is not tracked.
                If Not Equals(_opportunityDiscountPercentage, value) Then
                    ChangeTracker.RecordOriginalValue("OpportunityDiscountPercentage", _opportunityDiscountPercentage)
                    _opportunityDiscountPercentage = value
                    OnPropertyChanged("OpportunityDiscountPercentage")
                End If
            End Set
        End Property

        Private _opportunityLine As Guid
        <DataMember>
        Public Property OpportunityLine() As Guid
            Get
                Return _opportunityLine
            End Get
            Set(ByVal value As Guid)
                If Not Equals(_opportunityLine, value) Then
                    ChangeTracker.RecordOriginalValue("OpportunityLine", _opportunityLine)
                    _opportunityLine = value
                    OnPropertyChanged("OpportunityLine")
                End If
            End Set
        End Property

        Private _narrative As String
        <DataMember>
        Public Property Narrative() As String
            Get
                Return _narrative
            End Get
            Set(ByVal value As String)
                If Not Equals(_narrative, value) Then
                    ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    _narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property

        Private _unitPrice As Decimal
        <DataMember>
        Public Property UnitPrice() As Decimal
            Get
                Return _unitPrice
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores scale, so setting 1.00 over 1.0 is treated as no change
                ' and leaves the stored scale as 1.0.
                If Not Equals(_unitPrice, value) Then
                    ChangeTracker.RecordOriginalValue("UnitPrice", _unitPrice)
                    _unitPrice = value
                    OnPropertyChanged("UnitPrice")
                End If
            End Set
        End Property

        Private _lineDiscountPercentage As Single
        <DataMember>
        Public Property LineDiscountPercentage() As Single
            Get
                Return _lineDiscountPercentage
            End Get
            Set(ByVal value As Single)
                If Not Equals(_lineDiscountPercentage, value) Then
                    ChangeTracker.RecordOriginalValue("LineDiscountPercentage", _lineDiscountPercentage)
                    _lineDiscountPercentage = value
                    OnPropertyChanged("LineDiscountPercentage")
                End If
            End Set
        End Property

        Private _discountValue As Decimal
        <DataMember>
        Public Property DiscountValue() As Decimal
            Get
                Return _discountValue
            End Get
            Set(ByVal value As Decimal)
                If Not Equals(_discountValue, value) Then
                    ChangeTracker.RecordOriginalValue("DiscountValue", _discountValue)
                    _discountValue = value
                    OnPropertyChanged("DiscountValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No range check is applied, so zero and negative quantities are stored and tracked like
        ''' any other value.
        ''' </summary>
        Private _quantity As Integer
        <DataMember>
        Public Property Quantity() As Integer
            Get
                Return _quantity
            End Get
            Set(ByVal value As Integer)
                If Not Equals(_quantity, value) Then
                    ChangeTracker.RecordOriginalValue("Quantity", _quantity)
                    _quantity = value
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        Private _productDsc As String
        <DataMember>
        Public Property ProductDsc() As String
            Get
                Return _productDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_productDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ProductDsc", _productDsc)
                    _productDsc = value
                    OnPropertyChanged("ProductDsc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The account fields below follow the same record, assign and notify pattern, with
        ''' case-sensitive string comparison.
        ''' </summary>
        Private _accountName As String
        <DataMember>
        Public Property AccountName() As String
            Get
                Return _accountName
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountName, value) Then
                    ChangeTracker.RecordOriginalValue("AccountName", _accountName)
                    _accountName = value
                    OnPropertyChanged("AccountName")
                End If
            End Set
        End Property

        Private _accountAddressLine1 As String
        <DataMember>
        Public Property AccountAddressLine1() As String
            Get
                Return _accountAddressLine1
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountAddressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("AccountAddressLine1", _accountAddressLine1)
                    _accountAddressLine1 = value
                    OnPropertyChanged("AccountAddressLine1")
                End If
            End Set
        End Property

        Private _accountAddressLine2 As String
        <DataMember>
        Public Property AccountAddressLine2() As String
            Get
                Return _accountAddressLine2
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountAddressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("AccountAddressLine2", _accountAddressLine2)
                    _accountAddressLine2 = value
                    OnPropertyChanged("AccountAddressLine2")
                End If
            End Set
        End Property

        Private _accountTown As String
        <DataMember>
        Public Property AccountTown() As String
            Get
                Return _accountTown
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountTown, value) Then
                    ChangeTracker.RecordOriginalValue("AccountTown", _accountTown)
                    _accountTown = value
                    OnPropertyChanged("AccountTown")
                End If
            End Set
        End Property

        Private _accountCounty As String
        <DataMember>
        Public Property AccountCounty() As String
            Get
                Return _accountCounty
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountCounty, value) Then
                    ChangeTracker.RecordOriginalValue("AccountCounty", _accountCounty)
                    _accountCounty = value
                    OnPropertyChanged("AccountCounty")
                End If
            End Set
        End Property

        Private _accountPostCode As String
        <DataMember>
        Public Property AccountPostCode() As String
            Get
                Return _accountPostCode
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountPostCode, value) Then
                    ChangeTracker.RecordOriginalValue("AccountPostCode", _accountPostCode)
                    _accountPostCode = value
                    OnPropertyChanged("AccountPostCode")
                End If
            End Set
        End Property

        Private _accountLandline1 As String
        <DataMember>
        Public Property AccountLandline1() As String
            Get
                Return _accountLandline1
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountLandline1, value) Then
                    ChangeTracker.RecordOriginalValue("AccountLandline1", _accountLandline1)
                    _accountLandline1 = value
                    OnPropertyChanged("AccountLandline1")
                End If
            End Set
        End Property

        Private _accountEmail As String
        <DataMember>
        Public Property AccountEmail() As String
            Get
                Return _accountEmail
            End Get
            Set(ByVal value As String)
                If Not Equals(_accountEmail, value) Then
                    ChangeTracker.RecordOriginalValue("AccountEmail", _accountEmail)
                    _accountEmail = value
                    OnPropertyChanged("AccountEmail")
                End If
            End Set
        End Property

        Private _userFirstName As String
        <DataMember>
        Public Property UserFirstName() As String
            Get
                Return _userFirstName
            End Get
            Set(ByVal value As String)
                If Not Equals(_userFirstName, value) Then
                    ChangeTracker.RecordOriginalValue("UserFirstName", _userFirstName)
                    _userFirstName = value
                    OnPropertyChanged("UserFirstName")
                End If
            End Set
        End Property

        Private _userLastName As String
        <DataMember>
        Public Property UserLastName() As String
            Get
                Return _userLastName
            End Get
            Set(ByVal value As String)
                If Not Equals(_userLastName, value) Then
                    ChangeTracker.RecordOriginalValue("UserLastName", _userLastName)
                    _userLastName = value
                    OnPropertyChanged("UserLastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ContactFirstName through ContactMobile1 are all named in GetDataboundProperties by
        ''' string, so renaming any of them needs that list changed to match.
        ''' </summary>
        Private _contactFirstName As String
        <DataMember>
        Public Property ContactFirstName() As String
            Get
                Return _contactFirstName
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactFirstName, value) Then
                    ChangeTracker.RecordOriginalValue("ContactFirstName", _contactFirstName)
                    _contactFirstName = value
                    OnPropertyChanged("ContactFirstName")
                End If
            End Set
        End Property

        Private _contactTitle As String
        <DataMember>
        Public Property ContactTitle() As String
            Get
                Return _contactTitle
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactTitle, value) Then
                    ChangeTracker.RecordOriginalValue("ContactTitle", _contactTitle)
                    _contactTitle = value
                    OnPropertyChanged("ContactTitle")
                End If
            End Set
        End Property

        Private _contactLastName As String
        <DataMember>
        Public Property ContactLastName() As String
            Get
                Return _contactLastName
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactLastName, value) Then
                    ChangeTracker.RecordOriginalValue("ContactLastName", _contactLastName)
                    _contactLastName = value
                    OnPropertyChanged("ContactLastName")
                End If
            End Set
        End Property

        Private _contactEmail As String
        <DataMember>
        Public Property ContactEmail() As String
            Get
                Return _contactEmail
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactEmail, value) Then
                    ChangeTracker.RecordOriginalValue("ContactEmail", _contactEmail)
                    _contactEmail = value
                    OnPropertyChanged("ContactEmail")
                End If
            End Set
        End Property

        Private _contactLandline1 As String
        <DataMember>
        Public Property ContactLandline1() As String
            Get
                Return _contactLandline1
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactLandline1, value) Then
                    ChangeTracker.RecordOriginalValue("ContactLandline1", _contactLandline1)
                    _contactLandline1 = value
                    OnPropertyChanged("ContactLandline1")
                End If
            End Set
        End Property

        Private _contactMobile1 As String
        <DataMember>
        Public Property ContactMobile1() As String
            Get
                Return _contactMobile1
            End Get
            Set(ByVal value As String)
                If Not Equals(_contactMobile1, value) Then
                    ChangeTracker.RecordOriginalValue("ContactMobile1", _contactMobile1)
                    _contactMobile1 = value
                    OnPropertyChanged("ContactMobile1")
                End If
            End Set
        End Property

#End Region
#Region "Navigation Properties"

#End Region

        ''' <summary>
        ''' Returns the Opportunity Guid rather than OpportunityLine, so two records that differ
        ''' only in their line return the same key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _opportunity
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        'The object should return a list of Properties that can be bound to the data grid
        'The properties will generally be the prinary fields that are near the key of the table.
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A new list is built on every call, so a caller may reorder or change the list
            ' without affecting later calls; the nine names must match the property names exactly.
            Dim lst As List(Of String) = New List(Of String)()
            lst.Add("ExpectedCloseDate")
            lst.Add("CloseDate")
            lst.Add("StatusDsc")
            lst.Add("ContactFirstName")
            lst.Add("ContactTitle")
            lst.Add("ContactLastName")
            lst.Add("ContactEmail")
            lst.Add("ContactLandline1")
            lst.Add("ContactMobile1")
            Return lst
        End Function

        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The lowered name is never used, and the method returns Nothing for every input; a
            ' Nothing argument throws NullReferenceException at ToLower.
            Dim PropName As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            'if the Entity name has a naming convention that can be applied to all objects then add code here.
            'otherwise enter a unique string for each entity that makes up the collection of this entity's type
            Return ""
        End Function

        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' The type is read but not used; a Nothing Entity throws NullReferenceException here,
            ' and otherwise the method returns False without changing anything.
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Behaves the same as AddEntityToCollection: it throws on Nothing and otherwise
            ' returns False without removing anything.
            Dim EntityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is built for vwOpportunity, so the copy holds every DataMember,
            ' including the ChangeTracker property, and is a deep copy rather than a shared
            ' reference.
            Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(vwOpportunity))

            Using ms As New MemoryStream
                ' WriteObject leaves the stream position at the end of the data, so it has to be
                ' rewound before reading.
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                ' ReadObject builds the copy through the deserialization callbacks, so the clone
                ' ends with ChangeTrackingEnabled set to True. The Using block disposes the stream
                ' after the return value is computed.
                Return DirectCast(serializer.ReadObject(ms), vwOpportunity)
            End Using
        End Function

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Example: Unchanged or Modified becomes Modified, while Added stays Added and Deleted
            ' stays Deleted. A new record edited before saving therefore still reads as an insert,
            ' and a deleted one is not brought back by a later edit.
            If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If

            ' The event is raised even when the state was left as Added or Deleted, so bound views
            ' refresh in every case.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            ' Unlike OnPropertyChanged, this only notifies and leaves the tracker state as it is.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so listeners can subscribe only through the INotifyPropertyChanged
        ''' interface, and only this class can raise it.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Marked DataMember, so DataContractSerializer writes and restores the tracker through
        ''' this property, and its setter attaches the state-change handler to the restored tracker.
        ''' </summary>
        <DataMember>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Lazy creation means reading the property never returns Nothing. Every setter
                ' above goes through this getter, so the first assignment creates the tracker if
                ' none was set.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is detached from the outgoing tracker, so that tracker can no longer
                ' trigger ClearNavigationProperties on this object, and attaching to the new one
                ' does not subscribe twice.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Assigning Nothing leaves no tracker attached; the next read of the property
                ' creates a fresh one.
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized affects only field-based formatters that honour Serializable; DataContract
        ''' serialization still carries the tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted clears navigation properties; every other state change is
            ' ignored here.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks, so derived classes
        ''' can tell a load apart from an ordinary edit.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Runs before any member is read from the stream.
            IsDeserializing = True
        End Sub

        <OnDeserialized>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Runs after all members are restored. Tracking is enabled last so that it is on once
            ' loading has finished; reading ChangeTracker here also creates a tracker if the
            ' stream held none.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Left empty and overridable, so by default a move to Deleted clears nothing; a derived
        ''' class can override it to release related objects.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

    End Class
End Namespace
