' Holds one flattened row of subscription, billing-period, debtor and invoice data as a
' change-tracked, serializable model. Each primitive property setter compares the new value with
' the stored one. Only when they differ does it hand the old value to the ObjectChangeTracker,
' store the new value and call OnPropertyChanged, which marks the tracker Modified unless it is
' Added or Deleted and then raises PropertyChanged. The ChangeTracker getter creates the tracker
' lazily and wires HandleObjectStateChanging, so a move to Deleted calls the overridable
' ClearNavigationProperties. Clone and DataContract deserialization run through the same setters,
' and the deserialization callbacks bracket the IsDeserializing flag and re-enable tracking at the
' end.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

    ''' <summary>
    ''' Serializable permits formatter-based serialization, in which the NonSerialized tracker field
    ''' is skipped. DataContract with IsReference makes DataContractSerializer write each instance
    ''' once and refer back to it, so shared or circular references survive a round trip such as
    ''' Clone. Only members marked DataMember take part in the DataContract form.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilSubscription
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Entity"

        ''' <summary>
        ''' Returns the SubscriptionId backing field directly, so this key is always the value the
        ''' SubscriptionId property exposes. Changing SubscriptionId through its setter changes this
        ''' key, and the tracker records that change like any other field.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _SubscriptionId
        End Function

        ''' <summary>
        ''' Returns the same constant string for every instance; no field value feeds into it, so
        ''' this method cannot tell two subscriptions apart.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' Builds a new list on every call, so a caller may add to or remove from the result
        ''' without affecting later calls. It names 19 properties in a fixed order: every
        ''' Nullable-typed property of this class, the DefaultActivityRateDsc and LeaveReasonDsc
        ''' strings, and the debtor name, address, phone and email strings. The names are plain
        ''' strings that the compiler does not check, so renaming DebtorEmail, for example, leaves
        ''' "DebtorEmail" here matching no property.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("DefaultActivityRate")
            properties.Add("DefaultActivityRateDsc")
            properties.Add("FinishDate")
            properties.Add("LeaveReason")
            properties.Add("LeaveReasonDsc")
            properties.Add("PayerRemission")
            properties.Add("Remission")
            properties.Add("DebtorName")
            properties.Add("DebtorAddressLine1")
            properties.Add("DebtorAddressLine2")
            properties.Add("DebtorTown")
            properties.Add("DebtorCounty")
            properties.Add("DebtorPostCode")
            properties.Add("DebtorLandLine1")
            properties.Add("DebtorMobile1")
            properties.Add("DebtorEmail")
            properties.Add("InvoiceTransID")
            properties.Add("InvoiceTransNo")
            properties.Add("Sponsor")
            Return properties
        End Function

        ''' <summary>
        ''' Lower-cases the name first, which throws NullReferenceException if
        ''' ForeignKeyPropertyName is Nothing. It then returns Nothing for every name; the class
        ''' declares no navigation properties that a name could map onto.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim foreignKey As String = ForeignKeyPropertyName.ToLower()
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the same constant string for every instance, independent of any field.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Reads the argument's runtime type, so passing Nothing throws NullReferenceException. For
        ''' any other entity it returns False and leaves this object unchanged, since the class
        ''' holds no child collections.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEntityToCollection: Nothing throws on the GetType call, and any other entity
        ''' gets False with no change to this object.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object to an in-memory stream with
        ''' DataContractSerializer and reading it straight back. Only DataMember members are copied,
        ''' and that includes the ChangeTracker property, so the copy carries its own deserialized
        ''' tracker rather than sharing this one. Reading runs the property setters and the
        ''' deserialization callbacks, so the copy ends with IsDeserializing False and
        ''' ChangeTrackingEnabled True, whatever that flag was on the source.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(vwPupilSubscription))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' WriteObject leaves the position at the end of the written data. Without
                ' rewinding to 0, ReadObject would start at the end and find no object to read.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), vwPupilSubscription)
            End Using
        End Function

#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' SubscriptionId and every other primitive property below follow one setter pattern: skip
        ''' an unchanged value, record the old value, store the new one, then notify. With no Order
        ''' given, DataContractSerializer reads members in alphabetical order. During
        ''' deserialization, setter calls for members such as ActivityRate and CentreAttendance
        ''' therefore come before the ChangeTracker member is read; they use the lazily created
        ''' tracker, which the deserialized one then replaces.
        ''' </summary>
        <DataMember()>
        Public Property SubscriptionId() As System.Guid
            Get
                Return _SubscriptionId
            End Get
            Set(ByVal value As System.Guid)
                ' Uses the shared Object.Equals, which boxes both values, compares them by value
                ' and treats two Nothing values as equal. Returning early here means that
                ' assigning the current value again records nothing, raises no event and leaves
                ' the state as it was.
                If Not Equals(_SubscriptionId, value) Then
                    ' The old value must be captured before the field is overwritten; swapping
                    ' these two lines would hand the tracker the new value as the original.
                    ChangeTracker.RecordOriginalValue("SubscriptionId", _SubscriptionId)
                    _SubscriptionId = value
                    ' Called after the assignment, so a PropertyChanged listener that reads
                    ' SubscriptionId back sees the new value.
                    OnPropertyChanged("SubscriptionId")
                End If
            End Set
        End Property
        Private _SubscriptionId As System.Guid

        <DataMember()>
        Public Property Name() As System.String
            Get
                Return _Name
            End Get
            Set(ByVal value As System.String)
                ' String comparison here is ordinal and case-sensitive. Changing Name from "Smith"
                ' to "SMITH" counts as a change and is recorded, while setting the same text again
                ' does nothing.
                If Not Equals(_Name, value) Then
                    ChangeTracker.RecordOriginalValue("Name", _Name)
                    _Name = value
                    OnPropertyChanged("Name")
                End If
            End Set
        End Property
        Private _Name As System.String

        <DataMember()>
        Public Property CentreAttendance() As System.Boolean
            Get
                Return _CentreAttendance
            End Get
            Set(ByVal value As System.Boolean)
                ' Boolean values compare by value once boxed, so only a real flip between True and
                ' False reaches the tracker.
                If Not Equals(_CentreAttendance, value) Then
                    ChangeTracker.RecordOriginalValue("CentreAttendance", _CentreAttendance)
                    _CentreAttendance = value
                    OnPropertyChanged("CentreAttendance")
                End If
            End Set
        End Property
        Private _CentreAttendance As System.Boolean

        <DataMember()>
        Public Property GroupMembership() As System.Boolean
            Get
                Return _GroupMembership
            End Get
            Set(ByVal value As System.Boolean)
                If Not Equals(_GroupMembership, value) Then
                    ChangeTracker.RecordOriginalValue("GroupMembership", _GroupMembership)
                    _GroupMembership = value
                    OnPropertyChanged("GroupMembership")
                End If
            End Set
        End Property
        Private _GroupMembership As System.Boolean

        <DataMember()>
        Public Property BillingType() As System.Guid
            Get
                Return _BillingType
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_BillingType, value) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _BillingType)
                    _BillingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        Private _BillingType As System.Guid

        <DataMember()>
        Public Property BillingTypeDsc() As String
            Get
                Return _BillingTypeDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_BillingTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("BillingTypeDsc", _BillingTypeDsc)
                    _BillingTypeDsc = value
                    OnPropertyChanged("BillingTypeDsc")
                End If
            End Set
        End Property
        Private _BillingTypeDsc As String

        <DataMember()>
        Public Property SubscriptionLedgerCode() As System.Guid
            Get
                Return _SubscriptionLedgerCode
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_SubscriptionLedgerCode, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionLedgerCode", _SubscriptionLedgerCode)
                    _SubscriptionLedgerCode = value
                    OnPropertyChanged("SubscriptionLedgerCode")
                End If
            End Set
        End Property
        Private _SubscriptionLedgerCode As System.Guid

        <DataMember()>
        Public Property SubscriptionLedgerCodeDsc() As String
            Get
                Return _SubscriptionLedgerCodeDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_SubscriptionLedgerCodeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionLedgerCodeDsc", _SubscriptionLedgerCodeDsc)
                    _SubscriptionLedgerCodeDsc = value
                    OnPropertyChanged("SubscriptionLedgerCodeDsc")
                End If
            End Set
        End Property
        Private _SubscriptionLedgerCodeDsc As String

        <DataMember()>
        Public Property SubscriptionLedgerCodeShortDsc() As String
            Get
                Return _SubscriptionLedgerCodeShortDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_SubscriptionLedgerCodeShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionLedgerCodeShortDsc", _SubscriptionLedgerCodeShortDsc)
                    _SubscriptionLedgerCodeShortDsc = value
                    OnPropertyChanged("SubscriptionLedgerCodeShortDsc")
                End If
            End Set
        End Property
        Private _SubscriptionLedgerCodeShortDsc As String

        <DataMember()>
        Public Property Department() As System.Guid
            Get
                Return _Department
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_Department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _Department)
                    _Department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _Department As System.Guid

        <DataMember()>
        Public Property DepartmentDsc() As String
            Get
                Return _DepartmentDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_DepartmentDsc, value) Then
                    ChangeTracker.RecordOriginalValue("DepartmentDsc", _DepartmentDsc)
                    _DepartmentDsc = value
                    OnPropertyChanged("DepartmentDsc")
                End If
            End Set
        End Property
        Private _DepartmentDsc As String

        <DataMember()>
        Public Property DefaultActivityRate() As Nullable(Of System.Guid)
            Get
                Return _DefaultActivityRate
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                ' A Nullable(Of Guid) with no value boxes to Nothing, so clearing an already-empty
                ' DefaultActivityRate is skipped. Going from no value to a Guid, or back, is
                ' recorded with the previous Nullable as the original value.
                If Not Equals(_DefaultActivityRate, value) Then
                    ChangeTracker.RecordOriginalValue("DefaultActivityRate", _DefaultActivityRate)
                    _DefaultActivityRate = value
                    OnPropertyChanged("DefaultActivityRate")
                End If
            End Set
        End Property
        Private _DefaultActivityRate As Nullable(Of System.Guid)

        <DataMember()>
        Public Property DefaultActivityRateDsc() As String
            Get
                Return _DefaultActivityRateDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_DefaultActivityRateDsc, value) Then
                    ChangeTracker.RecordOriginalValue("DefaultActivityRateDsc", _DefaultActivityRateDsc)
                    _DefaultActivityRateDsc = value
                    OnPropertyChanged("DefaultActivityRateDsc")
                End If
            End Set
        End Property
        Private _DefaultActivityRateDsc As String

        <DataMember()>
        Public Property SubscriptionMemberId() As System.Guid
            Get
                Return _SubscriptionMemberId
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_SubscriptionMemberId, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionMemberId", _SubscriptionMemberId)
                    _SubscriptionMemberId = value
                    OnPropertyChanged("SubscriptionMemberId")
                End If
            End Set
        End Property
        Private _SubscriptionMemberId As System.Guid

        <DataMember()>
        Public Property PupilID() As System.Guid
            Get
                Return _PupilID
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_PupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _PupilID)
                    _PupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property
        Private _PupilID As System.Guid

        <DataMember()>
        Public Property StartDate() As System.DateTime
            Get
                Return _StartDate
            End Get
            Set(ByVal value As System.DateTime)
                ' DateTime equality compares ticks and ignores Kind. Replacing StartDate with the
                ' same clock time marked Utc instead of Local is therefore treated as unchanged,
                ' and the new Kind is not stored.
                If Not Equals(_StartDate, value) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _StartDate)
                    _StartDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property
        Private _StartDate As System.DateTime

        <DataMember()>
        Public Property FinishDate() As Nullable(Of System.DateTime)
            Get
                Return _FinishDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                ' Nothing and a date compare unequal. Setting FinishDate to Nothing on a
                ' subscription that had a date records the old date, while setting Nothing when it
                ' is already Nothing does nothing.
                If Not Equals(_FinishDate, value) Then
                    ChangeTracker.RecordOriginalValue("FinishDate", _FinishDate)
                    _FinishDate = value
                    OnPropertyChanged("FinishDate")
                End If
            End Set
        End Property
        Private _FinishDate As Nullable(Of System.DateTime)

        <DataMember()>
        Public Property LeaveReason() As Nullable(Of System.Guid)
            Get
                Return _LeaveReason
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Equals(_LeaveReason, value) Then
                    ChangeTracker.RecordOriginalValue("LeaveReason", _LeaveReason)
                    _LeaveReason = value
                    OnPropertyChanged("LeaveReason")
                End If
            End Set
        End Property
        Private _LeaveReason As Nullable(Of System.Guid)

        <DataMember()>
        Public Property LeaveReasonDsc() As String
            Get
                Return _LeaveReasonDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_LeaveReasonDsc, value) Then
                    ChangeTracker.RecordOriginalValue("LeaveReasonDsc", _LeaveReasonDsc)
                    _LeaveReasonDsc = value
                    OnPropertyChanged("LeaveReasonDsc")
                End If
            End Set
        End Property
        Private _LeaveReasonDsc As String

        <DataMember()>
        Public Property PaidByDirectDebit() As System.Boolean
            Get
                Return _PaidByDirectDebit
            End Get
            Set(ByVal value As System.Boolean)
                If Not Equals(_PaidByDirectDebit, value) Then
                    ChangeTracker.RecordOriginalValue("PaidByDirectDebit", _PaidByDirectDebit)
                    _PaidByDirectDebit = value
                    OnPropertyChanged("PaidByDirectDebit")
                End If
            End Set
        End Property
        Private _PaidByDirectDebit As System.Boolean

        <DataMember()>
        Public Property SubscriptionMemberNotes() As String
            Get
                Return _SubscriptionMemberNotes
            End Get
            Set(ByVal value As String)
                If Not Equals(_SubscriptionMemberNotes, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionMemberNotes", _SubscriptionMemberNotes)
                    _SubscriptionMemberNotes = value
                    OnPropertyChanged("SubscriptionMemberNotes")
                End If
            End Set
        End Property
        Private _SubscriptionMemberNotes As String

        <DataMember()>
        Public Property SubscriptionMemberBillingPeriod() As System.Guid
            Get
                Return _SubscriptionMemberBillingPeriod
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_SubscriptionMemberBillingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("SubscriptionMemberBillingPeriod", _SubscriptionMemberBillingPeriod)
                    _SubscriptionMemberBillingPeriod = value
                    OnPropertyChanged("SubscriptionMemberBillingPeriod")
                End If
            End Set
        End Property
        Private _SubscriptionMemberBillingPeriod As System.Guid

        <DataMember()>
        Public Property ActivityRateDsc() As String
            Get
                Return _ActivityRateDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_ActivityRateDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateDsc", _ActivityRateDsc)
                    _ActivityRateDsc = value
                    OnPropertyChanged("ActivityRateDsc")
                End If
            End Set
        End Property
        Private _ActivityRateDsc As String

        <DataMember()>
        Public Property ActivityRate() As System.Guid
            Get
                Return _ActivityRate
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_ActivityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _ActivityRate)
                    _ActivityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property
        Private _ActivityRate As System.Guid

        <DataMember()>
        Public Property BillingPeriodDsc() As String
            Get
                Return _BillingPeriodDsc
            End Get
            Set(ByVal value As String)
                If Not Equals(_BillingPeriodDsc, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodDsc", _BillingPeriodDsc)
                    _BillingPeriodDsc = value
                    OnPropertyChanged("BillingPeriodDsc")
                End If
            End Set
        End Property
        Private _BillingPeriodDsc As String

        <DataMember()>
        Public Property BillingPeriodFromDate() As System.DateTime
            Get
                Return _BillingPeriodFromDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Equals(_BillingPeriodFromDate, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodFromDate", _BillingPeriodFromDate)
                    _BillingPeriodFromDate = value
                    OnPropertyChanged("BillingPeriodFromDate")
                End If
            End Set
        End Property
        Private _BillingPeriodFromDate As System.DateTime

        <DataMember()>
        Public Property BillingPeriodToDate() As System.DateTime
            Get
                Return _BillingPeriodToDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Equals(_BillingPeriodToDate, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodToDate", _BillingPeriodToDate)
                    _BillingPeriodToDate = value
                    OnPropertyChanged("BillingPeriodToDate")
                End If
            End Set
        End Property
        Private _BillingPeriodToDate As System.DateTime

        <DataMember()>
        Public Property BillingPeriodNo() As System.Int32
            Get
                Return _BillingPeriodNo
            End Get
            Set(ByVal value As System.Int32)
                ' Int32 values compare by value after boxing. A newly constructed instance holds 0
                ' here, so setting 0 on it records nothing and raises no event.
                If Not Equals(_BillingPeriodNo, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodNo", _BillingPeriodNo)
                    _BillingPeriodNo = value
                    OnPropertyChanged("BillingPeriodNo")
                End If
            End Set
        End Property
        Private _BillingPeriodNo As System.Int32

        <DataMember()>
        Public Property BillingPeriodYear() As System.Int32
            Get
                Return _BillingPeriodYear
            End Get
            Set(ByVal value As System.Int32)
                If Not Equals(_BillingPeriodYear, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodYear", _BillingPeriodYear)
                    _BillingPeriodYear = value
                    OnPropertyChanged("BillingPeriodYear")
                End If
            End Set
        End Property
        Private _BillingPeriodYear As System.Int32

        <DataMember()>
        Public Property PayerRemission() As Nullable(Of System.Guid)
            Get
                Return _PayerRemission
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Equals(_PayerRemission, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemission", _PayerRemission)
                    _PayerRemission = value
                    OnPropertyChanged("PayerRemission")
                End If
            End Set
        End Property
        Private _PayerRemission As Nullable(Of System.Guid)

        <DataMember()>
        Public Property Remission() As Nullable(Of System.Guid)
            Get
                Return _Remission
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Equals(_Remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _Remission)
                    _Remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property
        Private _Remission As Nullable(Of System.Guid)

        <DataMember()>
        Public Property Debtor() As System.Guid
            Get
                Return _Debtor
            End Get
            Set(ByVal value As System.Guid)
                If Not Equals(_Debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _Debtor)
                    _Debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _Debtor As System.Guid

        <DataMember()>
        Public Property DebtorName() As String
            Get
                Return _DebtorName
            End Get
            Set(ByVal value As String)
                ' No trimming or normalising happens before the comparison, so " Smith" and
                ' "Smith" are different values and the second assignment is recorded.
                If Not Equals(_DebtorName, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorName", _DebtorName)
                    _DebtorName = value
                    OnPropertyChanged("DebtorName")
                End If
            End Set
        End Property
        Private _DebtorName As String

        <DataMember()>
        Public Property DebtorAddressLine1() As String
            Get
                Return _DebtorAddressLine1
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorAddressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine1", _DebtorAddressLine1)
                    _DebtorAddressLine1 = value
                    OnPropertyChanged("DebtorAddressLine1")
                End If
            End Set
        End Property
        Private _DebtorAddressLine1 As String

        <DataMember()>
        Public Property DebtorAddressLine2() As String
            Get
                Return _DebtorAddressLine2
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorAddressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine2", _DebtorAddressLine2)
                    _DebtorAddressLine2 = value
                    OnPropertyChanged("DebtorAddressLine2")
                End If
            End Set
        End Property
        Private _DebtorAddressLine2 As String

        <DataMember()>
        Public Property DebtorTown() As String
            Get
                Return _DebtorTown
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorTown, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorTown", _DebtorTown)
                    _DebtorTown = value
                    OnPropertyChanged("DebtorTown")
                End If
            End Set
        End Property
        Private _DebtorTown As String

        <DataMember()>
        Public Property DebtorCounty() As String
            Get
                Return _DebtorCounty
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorCounty, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorCounty", _DebtorCounty)
                    _DebtorCounty = value
                    OnPropertyChanged("DebtorCounty")
                End If
            End Set
        End Property
        Private _DebtorCounty As String

        <DataMember()>
        Public Property DebtorPostCode() As String
            Get
                Return _DebtorPostCode
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorPostCode, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorPostCode", _DebtorPostCode)
                    _DebtorPostCode = value
                    OnPropertyChanged("DebtorPostCode")
                End If
            End Set
        End Property
        Private _DebtorPostCode As String

        <DataMember()>
        Public Property DebtorLandLine1() As String
            Get
                Return _DebtorLandLine1
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorLandLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorLandLine1", _DebtorLandLine1)
                    _DebtorLandLine1 = value
                    OnPropertyChanged("DebtorLandLine1")
                End If
            End Set
        End Property
        Private _DebtorLandLine1 As String

        <DataMember()>
        Public Property DebtorMobile1() As String
            Get
                Return _DebtorMobile1
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorMobile1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorMobile1", _DebtorMobile1)
                    _DebtorMobile1 = value
                    OnPropertyChanged("DebtorMobile1")
                End If
            End Set
        End Property
        Private _DebtorMobile1 As String

        <DataMember()>
        Public Property DebtorEmail() As String
            Get
                Return _DebtorEmail
            End Get
            Set(ByVal value As String)
                If Not Equals(_DebtorEmail, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorEmail", _DebtorEmail)
                    _DebtorEmail = value
                    OnPropertyChanged("DebtorEmail")
                End If
            End Set
        End Property
        Private _DebtorEmail As String

        <DataMember()>
        Public Property InvoiceTransID() As Nullable(Of System.Guid)
            Get
                Return _InvoiceTransID
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Equals(_InvoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _InvoiceTransID)
                    _InvoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property
        Private _InvoiceTransID As Nullable(Of System.Guid)

        <DataMember()>
        Public Property InvoiceTransNo() As Nullable(Of System.Int32)
            Get
                Return _InvoiceTransNo
            End Get
            Set(ByVal value As Nullable(Of System.Int32))
                ' A boxed Nullable(Of Int32) holding 5 equals a boxed 5, so reassigning the same
                ' invoice number is skipped. Going from 5 to Nothing is recorded with 5 as the
                ' original value.
                If Not Equals(_InvoiceTransNo, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransNo", _InvoiceTransNo)
                    _InvoiceTransNo = value
                    OnPropertyChanged("InvoiceTransNo")
                End If
            End Set
        End Property
        Private _InvoiceTransNo As Nullable(Of System.Int32)

        <DataMember()>
        Public Property Sponsor() As Nullable(Of System.Guid)
            Get
                Return _Sponsor
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                ' Like the other Nullable(Of Guid) members, Sponsor is listed in
                ' GetDataboundProperties. The setter treats a change between two distinct Guids
                ' the same way as a change to or from Nothing.
                If Not Equals(_Sponsor, value) Then
                    ChangeTracker.RecordOriginalValue("Sponsor", _Sponsor)
                    _Sponsor = value
                    OnPropertyChanged("Sponsor")
                End If
            End Set
        End Property
        Private _Sponsor As Nullable(Of System.Guid)

#End Region

#Region "Navigation Properties"


#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Every primitive setter calls this hook, which first marks the object as changed in the
        ''' tracker and then notifies listeners. It is Overridable, and an override that skips the
        ''' base call would stop both the state change and the event.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' An Added object keeps Added and a Deleted object keeps Deleted; any other state
            ' becomes Modified. For example, setting Name on a newly added row leaves it Added,
            ' while the same edit on a row whose state is neither Added nor Deleted makes it
            ' Modified.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised after the state change, so a listener that checks ChangeTracker.State during
            ' the event already sees Modified where it applies.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged without touching the tracker state. Nothing in this class calls
        ''' it; it is Protected Overridable, so derived classes can call or override it.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but implementing INotifyPropertyChanged.PropertyChanged, so code can
        ''' subscribe only through an INotifyPropertyChanged reference, as data-binding frameworks
        ''' do. The event is not visible on a vwPupilSubscription variable.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every setter and OnPropertyChanged go through this property rather than the field, so a
        ''' tracker always exists when it is needed. Because it is a DataMember, the tracker travels
        ''' with the object in DataContract serialization, even though its backing field is
        ''' NonSerialized.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' On the first read, the getter makes a new tracker and subscribes
                ' HandleObjectStateChanging. An object built with New, or one whose tracker was
                ' set to Nothing, therefore never hands a null tracker to a setter.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Unsubscribes from the old tracker first so it no longer calls back into this
                ' object. Without this step, a replaced tracker moving to Deleted would still
                ' trigger ClearNavigationProperties here.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Assigning Nothing is allowed and leaves no subscription; the next read of the
                ' property then creates a fresh tracker through the getter.
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized affects only the formatter-based serialization that the Serializable
        ''' attribute enables. Such a round trip leaves this field Nothing, and
        ''' OnDeserializedMethod's read of ChangeTracker then creates a new tracker.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Runs when the tracker raises ObjectStateChanging, and only a move to Deleted acts on it.
        ''' Every other new state, including the Modified set by OnPropertyChanged, passes through
        ''' with no effect.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. It is Protected with
        ''' a Private setter, so derived classes can read it but only those callbacks change it.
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

        ''' <summary>
        ''' Called by the serializer before any member of this object is read, so IsDeserializing is
        ''' already True when the first property setter runs during deserialization.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called after all members have been read, including the ChangeTracker member.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Reading ChangeTracker here also creates a tracker if deserialization supplied none,
            ' so the flag is set on whichever tracker the object ends up with.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Empty here because the class declares no navigation properties. A derived class that
        ''' adds them can override this, so that a move to Deleted, seen by
        ''' HandleObjectStateChanging, clears them.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region

    End Class

End Namespace
