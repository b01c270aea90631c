' Stores one record of finance settings as a change-tracked entity that can be serialized, and
' keeps its foreign keys and related-object references consistent. Each scalar setter compares old
' and new values, hands the old value to the tracker, assigns the field, then calls
' OnPropertyChanged, which marks the entity Modified and raises PropertyChanged. Setting a
' navigation reference runs a fixup method that moves this entity between the related objects'
' back-collections and copies the related key into the matching key property. Setting that key in
' turn drops a loaded reference whose key no longer matches. The deserialization callbacks turn
' that syncing off while the serializer fills the object and switch tracking on afterwards, and a
' move to Deleted clears every navigation.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    
    ''' <summary>
    ''' DataContract with IsReference true makes DataContractSerializer write each object once and
    ''' refer back to it by id. The graph needs this because each related entity points back to this
    ''' one through a back-collection such as tblParameterFinances. The KnownType list names the
    ''' four related classes so they can appear in that graph. Serializable and the NonSerialized
    ''' field below affect only formatters that read fields, while DataContractSerializer works
    ''' through the DataMember properties.
    ''' </summary>
    <Serializable(), DataContractAttribute(IsReference:=true), KnownType(GetType(tblBank)), KnownType(GetType(tblBillingType)), KnownType(GetType(tblDepartment)), KnownType(GetType(tblLedgerCode))>  _
    Public Class tblParameterFinance
        Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' Primary key, returned by EntityKey and guarded by the ID setter. It is the one scalar
        ''' field left out of GetDataboundProperties, and no original value is ever recorded for it.
        ''' </summary>
        Private _iD As System.Guid
        ''' <summary>
        ''' The general block has four fields: a Short fee type, a Decimal fee, a String text and a
        ''' Byte remission. The school, centre, group and subscription blocks repeat those four and
        ''' add a String charge and five Single discounts numbered 1 to 4 and X.
        ''' </summary>
        Private _generalEnrolmentFeeType As Short
        Private _generalEnrolmentFee As Decimal
        Private _generalEnrolmentText As String
        ''' <summary>
        ''' Byte can hold only 0 to 255. With Option Strict On a caller holding an Integer must
        ''' convert explicitly, and CByte(300) throws OverflowException before this class's setter
        ''' is ever reached.
        ''' </summary>
        Private _generalEnrolmentRemission As Byte
        Private _schoolCharge As String
        Private _schoolEnrolmentFeeType As Short
        Private _schoolEnrolmentFee As Decimal
        Private _schoolEnrolmentText As String
        Private _schoolEnrolmentRemission As Byte
        ''' <summary>
        ''' Single keeps about seven significant digits, so a discount given as 0.1 is stored as the
        ''' nearest Single. Widened back to Double it reads about 0.100000001490116, so comparing it
        ''' with the Double 0.1 is not an exact match.
        ''' </summary>
        Private _school1Discount As Single
        Private _school2Discount As Single
        Private _school3Discount As Single
        Private _school4Discount As Single
        Private _schoolXDiscount As Single
        Private _centreCharge As String
        Private _centreEnrolmentFeeType As Short
        Private _centreEnrolmentFee As Decimal
        Private _centreEnrolmentText As String
        Private _centreEnrolmentRemission As Byte
        Private _centre1Discount As Single
        Private _centre2Discount As Single
        Private _centre3Discount As Single
        Private _centre4Discount As Single
        Private _centreXDiscount As Single
        Private _groupCharge As String
        Private _groupEnrolmentFeeType As Short
        Private _groupEnrolmentFee As Decimal
        Private _groupEnrolmentText As String
        Private _groupEnrolmentRemission As Byte
        Private _group1Discount As Single
        Private _group2Discount As Single
        Private _group3Discount As Single
        Private _group4Discount As Single
        Private _groupXDiscount As Single
        ''' <summary>
        ''' Kept as a String, unlike the Short enrolment fee types. The five Single sibling
        ''' discounts and the five Boolean apply-to flags that go with it are declared further down.
        ''' </summary>
        Private _siblingDiscountType As String
        Private _subscriptionEnrolmentFeeType As Short
        Private _subscriptionEnrolmentFee As Decimal
        Private _subscriptionEnrolmentText As String
        Private _subscriptionEnrolmentRemission As Byte
        Private _subscriptionCharge As String
        Private _subscription1Discount As Single
        Private _subscription2Discount As Single
        Private _subscription3Discount As Single
        Private _subscription4Discount As Single
        Private _subscriptionXDiscount As Single
        ''' <summary>
        ''' Five sibling discounts in the same numbered-plus-X shape as the per-scope discounts.
        ''' Nothing in this class combines them with the school, centre, group or subscription
        ''' discounts.
        ''' </summary>
        Private _sibling1Discount As Single
        Private _sibling2Discount As Single
        Private _sibling3Discount As Single
        Private _sibling4Discount As Single
        Private _siblingXDiscount As Single
        Private _siblingDiscountApplyToSchoolTuition As Boolean
        Private _siblingDiscountApplyToCentreTuition As Boolean
        Private _siblingDiscountApplyToGroupMembership As Boolean
        Private _siblingDiscountApplyToResourceHire As Boolean
        Private _siblingDiscountApplyToSubscription As Boolean
        ''' <summary>
        ''' A Short count, four Short day values and a Short level. The school counterparts further
        ''' down are Integer, so the two sets have different ranges: Short tops out at 32767.
        ''' </summary>
        Private _debtLetterCount As Short
        Private _debtLetter1Days As Short
        Private _debtLetter2Days As Short
        Private _debtLetter3Days As Short
        Private _debtLetter4Days As Short
        Private _debtLetterLevel As Short
        ''' <summary>
        ''' Two Decimal thresholds. Their school equivalents, SchoolMinLetterValue and
        ''' SchoolMinLetterProgressValue, are also Decimal, but they are separate fields with
        ''' separate tracking.
        ''' </summary>
        Private _minlettervalue As Decimal
        Private _minletterprogressvalue As Decimal
        Private _teacherDebtLetters As Boolean
        Private _schoolDebtLetters As Boolean
        Private _teacherSchoolLetterNo As Short
        Private _includeFullRemissionPupilsInLetters As Boolean
        Private _schoolInvoiceTitle As String
        Private _directInvoiceTitle As String
        ''' <summary>
        ''' The only ApplyVat field stored as Short. The adult, payer and junior fields are Boolean,
        ''' so this one can hold more than two distinct values.
        ''' </summary>
        Private _applyVatToSchools As Short
        Private _applyVatToAdults As Boolean
        Private _applyVatToPayers As Boolean
        Private _applyVatToJuniors As Boolean
        ''' <summary>
        ''' A Single rate, stored as given with no range check.
        ''' </summary>
        Private _defaultVatRate As Single
        ''' <summary>
        ''' A nullable Guid with no navigation property and no case in GetParentEntityType, like
        ''' WriteOffExpenseCode below. Its setter therefore never touches a related object.
        ''' </summary>
        Private _vATCode As System.Nullable(Of System.Guid)
        Private _financialControllerTitle As String
        Private _financialControllerFirstName As String
        Private _financialControllerLastName As String
        Private _incRemissionLinesOnParentInvoice As Boolean
        Private _incRefIDOnParentInvoice As Boolean
        Private _incSerialNoOnParentInvoice As Boolean
        Private _incTeacherOnParentInvoice As Boolean
        Private _incTeacherNameOnSchoolInvoices As Boolean
        Private _incNonDeliveredZeroChargeItemsOnSchoolInvoices As Boolean
        Private _incRefIdOnSchoolBilling As Boolean
        Private _incSerialNoOnSchoolBilling As Boolean
        ''' <summary>
        ''' A Byte, so the period can only be 0 to 255.
        ''' </summary>
        Private _paymentPeriod As Byte
        Private _allowNegativePostings As Boolean
        Private _manualDebtorAccountNo As Boolean
        Private _requireCreditAuthorisation As Boolean
        Private _includeAdultsInSiblingDiscount As Boolean
        Private _siblingDiscountApplyIfMultiActivityDiscount As Boolean
        Private _writeOffExpenseCode As System.Nullable(Of System.Guid)
        Private _calculateRemissionBeforeSubsidy As Boolean
        Private _showSubscriptionPaidItemsOnInvoice As Boolean
        ''' <summary>
        ''' Two Decimal amounts and a Short period. Decimal keeps base-10 amounts exactly, so 0.1
        ''' plus 0.2 is exactly 0.3 here, unlike the Single discount fields.
        ''' </summary>
        Private _payerInvoiceMethodsAdjustment As Decimal
        Private _payerLatePaymentSurcharge As Decimal
        Private _payerLatePaymentPeriod As Short
        Private _createInvoiceWithApplication As Boolean
        Private _printApplicationInvoice As Boolean
        Private _useCreditReasons As Boolean
        ''' <summary>
        ''' Single values, with the same precision limits as the per-scope discounts.
        ''' </summary>
        Private _lateStartDiscount As Single
        Private _earlyFinishDiscount As Single
        Private _useInvoiceSets As Boolean
        Private _useActivityRateRules As Boolean
        Private _useActivityRateLedgerCode As Boolean
        Private _useTuitionCredit As Boolean
        Private _groupFundingSource As String
        Private _schoolMinLetterValue As Decimal
        Private _schoolMinLetterProgressValue As Decimal
        ''' <summary>
        ''' The school debt-letter count and days are Integer, wider than the Short DebtLetterCount
        ''' and DebtLetter1Days to DebtLetter4Days fields earlier.
        ''' </summary>
        Private _schoolDebtLetterCount As Integer
        Private _schoolDebtLetter1Days As Integer
        Private _schoolDebtLetter2Days As Integer
        Private _schoolDebtLetter3Days As Integer
        Private _schoolDebtLetter4Days As Integer
        Private _useDetailedAllocation As Boolean
        ''' <summary>
        ''' Four nullable foreign keys. Each has a navigation field below: BankID with _tblBank,
        ''' DDLedgerCodeID with _tblLedgerCodeByDDLedgerCodeID, DDDepartment with _tblDepartment and
        ''' DDBillingType with _tblBillingType. Their setters and the fixup methods keep each key
        ''' and its reference in step.
        ''' </summary>
        Private _bankID As System.Nullable(Of System.Guid)
        Private _dDLedgerCodeID As System.Nullable(Of System.Guid)
        Private _dDDepartment As System.Nullable(Of System.Guid)
        Private _dDBillingType As System.Nullable(Of System.Guid)
        Private _subscriptionFundingSource As String
        Private _defaultDebtorAccountNo As String
        ''' <summary>
        ''' Nullable(Of Boolean) has three states: Nothing, True and False. The setter treats
        ''' Nothing to False as a change, because Object.Equals of Nothing and a boxed False is
        ''' False.
        ''' </summary>
        Private _useDirectDebit As System.Nullable(Of Boolean)
        Private _useAlternateDDRate As Boolean
        Private _useFundingShortDsc As Boolean
        ''' <summary>
        ''' Use the name exactly as it stands. The same string appears in the setter's tracker key,
        ''' in its notification and in GetDataboundProperties, so all of them must agree.
        ''' </summary>
        Private _useActivityRasteShortDsc As Boolean
        Private _overallHighestCharge As Boolean
        Private _groupNoOfFreeTerms As Integer
        Private _useSubjectOnParentInvoice As Boolean
        Private _incVenueOnParentInvoice As Boolean
        Private _useExternalDebt As Boolean
        Private _hideLookedAfterChildNamesOnInvoices As Boolean
        Private _billByResourceRequirement As Boolean
        ''' <summary>
        ''' The foreign key for the hires ledger code is a plain Guid, not nullable. Clearing its
        ''' navigation leaves this field untouched, because its fixup has no branch that writes an
        ''' empty key.
        ''' </summary>
        Private _defaultLedgerCodeForHires As System.Guid
        Private _schoolFunding As String
        Private _centreFunding As String
        Private _incPupilNamesOnSubsidy As Boolean
        ''' <summary>
        ''' References to the related entities. Each setter captures the old reference and passes it
        ''' to a fixup method, which updates the related objects' back-collections and copies the
        ''' related key into this entity.
        ''' </summary>
        Private _tblBank As Tortenix.DataObject.Models.tblBank
        Private _tblBillingType As Tortenix.DataObject.Models.tblBillingType
        Private _tblDepartment As Tortenix.DataObject.Models.tblDepartment
        Private _tblLedgerCodeByDefaultLedgerCodeForHires As Tortenix.DataObject.Models.tblLedgerCode
        Private _tblLedgerCodeByDDLedgerCodeID As Tortenix.DataObject.Models.tblLedgerCode
        ''' <summary>
        ''' Private, but bound to INotifyPropertyChanged.PropertyChanged through Implements, so
        ''' listeners subscribe through the interface. Both OnPropertyChanged and
        ''' OnNavigationPropertyChanged raise it.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' NonSerialized only affects field-based formatters. The ChangeTracker property carries
        ''' DataMember, so DataContractSerializer still writes and reads the tracker through that
        ''' property.
        ''' </summary>
        <NonSerialized> _
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. The four nullable-key
        ''' setters, the DefaultLedgerCodeForHires setter and all five fixup methods read it so they
        ''' skip relationship syncing while the serializer fills the object.
        ''' </summary>
        Private _isDeserializing As Boolean
        
        '<summary>
        'Method for accessing the key properties
        '</summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the field rather than the tracker, so it always reflects the latest value set
            ' through ID.
            Return Me._iD
        End Function
        
        '<summary>
        'GetRecordKey
        '
        'This method is called to build a string that represents the values of the key fields.  This is used to display the value 
        'of the key fields in error messages when saving the entity fails.
        '</summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' Returns a fixed label whatever the ID holds, so any error message built from it
            ' names the table, not the particular record.
            Return "Parameter Finance"
        End Function
        
        '<summary>
        'Method for allowing identification of the properties that need to be databound.
        'Used for implementing client business rules and validations.
        '</summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A fresh list is built on each call, so a caller may add or remove entries without
            ' affecting later calls.
            Dim result As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
            ' Entries follow field declaration order and name each scalar property except ID, 137
            ' names in all. The key and the five navigation properties are left out. Each string
            ' must match its property name exactly, including the lower-case first letters of
            ' incTeacherNameOnSchoolInvoices and incNonDeliveredZeroChargeItemsOnSchoolInvoices.
            result.Add("GeneralEnrolmentFeeType")
            result.Add("GeneralEnrolmentFee")
            result.Add("GeneralEnrolmentText")
            result.Add("GeneralEnrolmentRemission")
            result.Add("SchoolCharge")
            result.Add("SchoolEnrolmentFeeType")
            result.Add("SchoolEnrolmentFee")
            result.Add("SchoolEnrolmentText")
            result.Add("SchoolEnrolmentRemission")
            result.Add("School1Discount")
            result.Add("School2Discount")
            result.Add("School3Discount")
            result.Add("School4Discount")
            result.Add("SchoolXDiscount")
            result.Add("CentreCharge")
            result.Add("CentreEnrolmentFeeType")
            result.Add("CentreEnrolmentFee")
            result.Add("CentreEnrolmentText")
            result.Add("CentreEnrolmentRemission")
            result.Add("Centre1Discount")
            result.Add("Centre2Discount")
            result.Add("Centre3Discount")
            result.Add("Centre4Discount")
            result.Add("CentreXDiscount")
            result.Add("GroupCharge")
            result.Add("GroupEnrolmentFeeType")
            result.Add("GroupEnrolmentFee")
            result.Add("GroupEnrolmentText")
            result.Add("GroupEnrolmentRemission")
            result.Add("Group1Discount")
            result.Add("Group2Discount")
            result.Add("Group3Discount")
            result.Add("Group4Discount")
            result.Add("GroupXDiscount")
            result.Add("SiblingDiscountType")
            result.Add("SubscriptionEnrolmentFeeType")
            result.Add("SubscriptionEnrolmentFee")
            result.Add("SubscriptionEnrolmentText")
            result.Add("SubscriptionEnrolmentRemission")
            result.Add("SubscriptionCharge")
            result.Add("Subscription1Discount")
            result.Add("Subscription2Discount")
            result.Add("Subscription3Discount")
            result.Add("Subscription4Discount")
            result.Add("SubscriptionXDiscount")
            result.Add("Sibling1Discount")
            result.Add("Sibling2Discount")
            result.Add("Sibling3Discount")
            result.Add("Sibling4Discount")
            result.Add("SiblingXDiscount")
            result.Add("SiblingDiscountApplyToSchoolTuition")
            result.Add("SiblingDiscountApplyToCentreTuition")
            result.Add("SiblingDiscountApplyToGroupMembership")
            result.Add("SiblingDiscountApplyToResourceHire")
            result.Add("SiblingDiscountApplyToSubscription")
            ' The debt-letter names appear here in the same order as their Short fields. The
            ' Integer school debt-letter names come much later, near the nullable keys.
            result.Add("DebtLetterCount")
            result.Add("DebtLetter1Days")
            result.Add("DebtLetter2Days")
            result.Add("DebtLetter3Days")
            result.Add("DebtLetter4Days")
            result.Add("DebtLetterLevel")
            result.Add("Minlettervalue")
            result.Add("Minletterprogressvalue")
            result.Add("TeacherDebtLetters")
            result.Add("SchoolDebtLetters")
            result.Add("TeacherSchoolLetterNo")
            result.Add("IncludeFullRemissionPupilsInLetters")
            result.Add("SchoolInvoiceTitle")
            result.Add("DirectInvoiceTitle")
            result.Add("ApplyVatToSchools")
            result.Add("ApplyVatToAdults")
            result.Add("ApplyVatToPayers")
            result.Add("ApplyVatToJuniors")
            result.Add("DefaultVatRate")
            ' VATCode is listed as an ordinary bound value, even though it is a nullable Guid key,
            ' because no navigation or parent type is tied to it.
            result.Add("VATCode")
            result.Add("FinancialControllerTitle")
            result.Add("FinancialControllerFirstName")
            result.Add("FinancialControllerLastName")
            result.Add("IncRemissionLinesOnParentInvoice")
            result.Add("IncRefIDOnParentInvoice")
            result.Add("IncSerialNoOnParentInvoice")
            result.Add("IncTeacherOnParentInvoice")
            result.Add("incTeacherNameOnSchoolInvoices")
            result.Add("incNonDeliveredZeroChargeItemsOnSchoolInvoices")
            result.Add("IncRefIdOnSchoolBilling")
            result.Add("IncSerialNoOnSchoolBilling")
            result.Add("PaymentPeriod")
            result.Add("AllowNegativePostings")
            result.Add("ManualDebtorAccountNo")
            result.Add("RequireCreditAuthorisation")
            result.Add("IncludeAdultsInSiblingDiscount")
            result.Add("SiblingDiscountApplyIfMultiActivityDiscount")
            result.Add("WriteOffExpenseCode")
            result.Add("CalculateRemissionBeforeSubsidy")
            result.Add("ShowSubscriptionPaidItemsOnInvoice")
            result.Add("PayerInvoiceMethodsAdjustment")
            result.Add("PayerLatePaymentSurcharge")
            result.Add("PayerLatePaymentPeriod")
            result.Add("CreateInvoiceWithApplication")
            result.Add("PrintApplicationInvoice")
            result.Add("UseCreditReasons")
            result.Add("LateStartDiscount")
            result.Add("EarlyFinishDiscount")
            result.Add("UseInvoiceSets")
            result.Add("UseActivityRateRules")
            result.Add("UseActivityRateLedgerCode")
            result.Add("UseTuitionCredit")
            result.Add("GroupFundingSource")
            result.Add("SchoolMinLetterValue")
            result.Add("SchoolMinLetterProgressValue")
            result.Add("SchoolDebtLetterCount")
            result.Add("SchoolDebtLetter1Days")
            result.Add("SchoolDebtLetter2Days")
            result.Add("SchoolDebtLetter3Days")
            result.Add("SchoolDebtLetter4Days")
            result.Add("UseDetailedAllocation")
            ' The four nullable foreign keys are listed like ordinary scalars. Editing one through
            ' a binding goes through its setter, which drops a loaded navigation whose key no
            ' longer matches the new value.
            result.Add("BankID")
            result.Add("DDLedgerCodeID")
            result.Add("DDDepartment")
            result.Add("DDBillingType")
            result.Add("SubscriptionFundingSource")
            result.Add("DefaultDebtorAccountNo")
            result.Add("UseDirectDebit")
            result.Add("UseAlternateDDRate")
            result.Add("UseFundingShortDsc")
            result.Add("UseActivityRasteShortDsc")
            result.Add("OverallHighestCharge")
            result.Add("GroupNoOfFreeTerms")
            result.Add("UseSubjectOnParentInvoice")
            result.Add("IncVenueOnParentInvoice")
            result.Add("UseExternalDebt")
            result.Add("HideLookedAfterChildNamesOnInvoices")
            result.Add("BillByResourceRequirement")
            ' DefaultLedgerCodeForHires is bound as a plain Guid. Editing it drops a mismatched
            ' hires ledger-code navigation but never empties the key.
            result.Add("DefaultLedgerCodeForHires")
            result.Add("SchoolFunding")
            result.Add("CentreFunding")
            ' The last of the 137 scalar names. A new scalar property needs its exact name added
            ' to this list, or it is not reported as databound.
            result.Add("IncPupilNamesOnSubsidy")
            Return result
        End Function
        
        '<summary>
        'Method for Getting the Parent Entity
        '</summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Matching is case-insensitive through ToLower, so "BankID", "bankid" and "BANKID" all
            ' resolve to tblBank. A Nothing argument raises NullReferenceException at the ToLower
            ' call.
            Select Case ForeignKeyPropertyName.ToLower
                Case "bankid"
                    Return GetType(tblBank)
                Case "ddbillingtype"
                    Return GetType(tblBillingType)
                Case "dddepartment"
                    Return GetType(tblDepartment)
                ' DefaultLedgerCodeForHires and DDLedgerCodeID both map to tblLedgerCode, so the
                ' returned type alone does not tell which navigation a key belongs to.
                Case "defaultledgercodeforhires"
                    Return GetType(tblLedgerCode)
                Case "ddledgercodeid"
                    Return GetType(tblLedgerCode)
                ' Any other name yields Nothing, so callers must handle a missing parent type.
                ' That includes the nullable Guid fields VATCode and WriteOffExpenseCode, which
                ' have no navigation here, and every non-key property.
                Case Else
                    Return Nothing
            End Select
        End Function
        
        '<summary>
        'PluralEntityName
        '
        'Method for letting the associated data service get the Plural of this 
        'entity
        '</summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' A fixed plural name. It matches the back-collection name tblParameterFinances that
            ' the fixups use on tblBank, tblBillingType and tblDepartment.
            Return "tblParameterFinances"
        End Function
        
        '<summary>
        'AddEntityToCollection
        '
        'This method is invoked when the entity is added to the associated context.
        '</summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Returns False for every entity because this class holds no child collections.
            ' Entity.GetType is evaluated first, so a Nothing argument throws
            ' NullReferenceException instead of returning False.
            Dim typeOfEntity As System.Type = Entity.GetType
            Return False
        End Function
        
        '<summary>
        'RemoveEntityFromCollection
        '
        'This method is invoked when the entity is removed from the associated context.
        '</summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Same outcome as AddEntityToCollection: False in every case, and
            ' NullReferenceException for a Nothing argument.
            Dim typeOfEntity As System.Type = Entity.GetType
            Return False
        End Function
        
        '<summary>
        'Method for creating a copy of this entity.
        '</summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Makes a deep copy by a round trip through DataContractSerializer. Every DataMember
            ' goes into the stream, including the five navigation properties and ChangeTracker.
            ' Related entities reachable from this one are therefore copied as new objects, not
            ' shared with the original, and IsReference keeps their back-links pointing at the
            ' copy.
            Dim ser As DataContractSerializer = New DataContractSerializer(GetType(tblParameterFinance))
            ' The Using block disposes the stream once ReadObject has produced the copy, even
            ' though the Return sits inside it.
            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream
                ser.WriteObject(ms, Me)
                ' The stream must be rewound before reading. Otherwise ReadObject would start at
                ' the end of the data just written and find nothing to read.
                ms.Position = 0
                ' ReadObject runs OnDeserializingMethod and OnDeserializedMethod on the copy, so
                ' the clone comes back with tracking enabled. From then on its ID setter throws
                ' unless the copied tracker's state is Added.
                Return CType(ser.ReadObject(ms),tblParameterFinance)
            End Using
        End Function

        <DataMemberAttribute()>  _
        Public Property ID() As System.Guid
            
            '<summary>
            'ID
            '</summary>
            Get
                Return Me._iD
            End Get
            
            Set
                ' Compares before acting, so assigning the same Guid again neither throws nor
                ' raises PropertyChanged, even on a tracked entity.
                If Not Object.Equals(Me._iD, value) Then
                    ' The key can change only while tracking is off or the entity is still Added.
                    ' For example, a tracked entity in state Modified or Unchanged throws here and
                    ' keeps its old ID. The ChangeTracker getter creates a tracker on first use,
                    ' so this check always has one to read.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso (Me.ChangeTracker.State <> ObjectState.Added)) Then
                        Throw New InvalidOperationException("The property '" &  "ID" & "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' Unlike the other scalar setters, no original value is recorded for the key
                    ' before it is overwritten.
                    Me._iD = value
                    ' Goes through OnPropertyChanged, so besides notifying listeners it moves an
                    ' entity that is neither Added nor Deleted to Modified.
                    Me.OnPropertyChanged("ID")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GeneralEnrolmentFeeType() As Short
            
            '<summary>
            'GeneralEnrolmentFeeType
            '</summary>
            Get
                Return Me._generalEnrolmentFeeType
            End Get
            
            Set
                ' Object.Equals boxes both Short values and compares them by value, so setting 3
                ' over 3 skips recording, assignment and notification. Only a real change reaches
                ' the tracker.
                If Not Object.Equals(Me._generalEnrolmentFeeType, value) Then
                    ' The old value is captured before the field is overwritten. Swapping this
                    ' line with the assignment would record the new value as the original.
                    Me.ChangeTracker.RecordOriginalValue("GeneralEnrolmentFeeType", Me._generalEnrolmentFeeType)
                    Me._generalEnrolmentFeeType = value
                    ' Raised after the assignment, so handlers reading GeneralEnrolmentFeeType see
                    ' the new value. The call also moves an Unchanged or Modified entity to
                    ' Modified.
                    Me.OnPropertyChanged("GeneralEnrolmentFeeType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GeneralEnrolmentFee() As Decimal
            
            '<summary>
            'GeneralEnrolmentFee
            '</summary>
            Get
                Return Me._generalEnrolmentFee
            End Get
            
            Set
                ' Decimal equality ignores scale. With 1.0 stored, setting 1.00 counts as equal,
                ' so the field keeps 1.0 and no change is raised, even though the two values print
                ' differently.
                If Not Object.Equals(Me._generalEnrolmentFee, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GeneralEnrolmentFee", Me._generalEnrolmentFee)
                    Me._generalEnrolmentFee = value
                    Me.OnPropertyChanged("GeneralEnrolmentFee")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GeneralEnrolmentText() As String
            
            '<summary>
            'GeneralEnrolmentText
            '</summary>
            Get
                Return Me._generalEnrolmentText
            End Get
            
            Set
                ' String equality here is ordinal and case-sensitive. Setting "Fee" over "fee" is
                ' a change, as is Nothing over any string, because Object.Equals treats Nothing as
                ' different from every string instance.
                If Not Object.Equals(Me._generalEnrolmentText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GeneralEnrolmentText", Me._generalEnrolmentText)
                    Me._generalEnrolmentText = value
                    Me.OnPropertyChanged("GeneralEnrolmentText")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GeneralEnrolmentRemission() As Byte
            
            '<summary>
            'GeneralEnrolmentRemission
            '</summary>
            Get
                Return Me._generalEnrolmentRemission
            End Get
            
            Set
                ' Byte values compare by value. Any Byte from 0 to 255 is accepted with no further
                ' range check.
                If Not Object.Equals(Me._generalEnrolmentRemission, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GeneralEnrolmentRemission", Me._generalEnrolmentRemission)
                    Me._generalEnrolmentRemission = value
                    Me.OnPropertyChanged("GeneralEnrolmentRemission")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolCharge() As String
            
            '<summary>
            'SchoolCharge
            '</summary>
            Get
                Return Me._schoolCharge
            End Get
            
            Set
                ' No trimming or length check happens here. The string is stored as given, and the
                ' old one is handed to the tracker.
                If Not Object.Equals(Me._schoolCharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolCharge", Me._schoolCharge)
                    Me._schoolCharge = value
                    Me.OnPropertyChanged("SchoolCharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolEnrolmentFeeType() As Short
            
            '<summary>
            'SchoolEnrolmentFeeType
            '</summary>
            Get
                Return Me._schoolEnrolmentFeeType
            End Get
            
            Set
                If Not Object.Equals(Me._schoolEnrolmentFeeType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolEnrolmentFeeType", Me._schoolEnrolmentFeeType)
                    Me._schoolEnrolmentFeeType = value
                    Me.OnPropertyChanged("SchoolEnrolmentFeeType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolEnrolmentFee() As Decimal
            
            '<summary>
            'SchoolEnrolmentFee
            '</summary>
            Get
                Return Me._schoolEnrolmentFee
            End Get
            
            Set
                If Not Object.Equals(Me._schoolEnrolmentFee, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolEnrolmentFee", Me._schoolEnrolmentFee)
                    Me._schoolEnrolmentFee = value
                    Me.OnPropertyChanged("SchoolEnrolmentFee")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolEnrolmentText() As String
            
            '<summary>
            'SchoolEnrolmentText
            '</summary>
            Get
                Return Me._schoolEnrolmentText
            End Get
            
            Set
                If Not Object.Equals(Me._schoolEnrolmentText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolEnrolmentText", Me._schoolEnrolmentText)
                    Me._schoolEnrolmentText = value
                    Me.OnPropertyChanged("SchoolEnrolmentText")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolEnrolmentRemission() As Byte
            
            '<summary>
            'SchoolEnrolmentRemission
            '</summary>
            Get
                Return Me._schoolEnrolmentRemission
            End Get
            
            Set
                If Not Object.Equals(Me._schoolEnrolmentRemission, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolEnrolmentRemission", Me._schoolEnrolmentRemission)
                    Me._schoolEnrolmentRemission = value
                    Me.OnPropertyChanged("SchoolEnrolmentRemission")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property School1Discount() As Single
            
            '<summary>
            'School1Discount
            '</summary>
            Get
                Return Me._school1Discount
            End Get
            
            Set
                ' Single values compare through Single.Equals, which treats NaN as equal to NaN
                ' and 0.0 as equal to -0.0. Storing -0.0 over 0.0 is therefore not seen as a
                ' change.
                If Not Object.Equals(Me._school1Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("School1Discount", Me._school1Discount)
                    Me._school1Discount = value
                    Me.OnPropertyChanged("School1Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property School2Discount() As Single
            
            '<summary>
            'School2Discount
            '</summary>
            Get
                Return Me._school2Discount
            End Get
            
            Set
                If Not Object.Equals(Me._school2Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("School2Discount", Me._school2Discount)
                    Me._school2Discount = value
                    Me.OnPropertyChanged("School2Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property School3Discount() As Single
            
            '<summary>
            'School3Discount
            '</summary>
            Get
                Return Me._school3Discount
            End Get
            
            Set
                If Not Object.Equals(Me._school3Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("School3Discount", Me._school3Discount)
                    Me._school3Discount = value
                    Me.OnPropertyChanged("School3Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property School4Discount() As Single
            
            '<summary>
            'School4Discount
            '</summary>
            Get
                Return Me._school4Discount
            End Get
            
            Set
                If Not Object.Equals(Me._school4Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("School4Discount", Me._school4Discount)
                    Me._school4Discount = value
                    Me.OnPropertyChanged("School4Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolXDiscount() As Single
            
            '<summary>
            'SchoolXDiscount
            '</summary>
            Get
                Return Me._schoolXDiscount
            End Get
            
            Set
                ' The X discount is handled exactly like the numbered ones. Nothing in this class
                ' relates the five values or checks their order, so School2Discount may exceed
                ' School1Discount.
                If Not Object.Equals(Me._schoolXDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolXDiscount", Me._schoolXDiscount)
                    Me._schoolXDiscount = value
                    Me.OnPropertyChanged("SchoolXDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreCharge() As String
            
            '<summary>
            'CentreCharge
            '</summary>
            Get
                Return Me._centreCharge
            End Get
            
            Set
                If Not Object.Equals(Me._centreCharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreCharge", Me._centreCharge)
                    Me._centreCharge = value
                    Me.OnPropertyChanged("CentreCharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreEnrolmentFeeType() As Short
            
            '<summary>
            'CentreEnrolmentFeeType
            '</summary>
            Get
                Return Me._centreEnrolmentFeeType
            End Get
            
            Set
                ' Each scope's fee type is set and tracked on its own. Changing this one raises
                ' only its own notification and leaves SchoolEnrolmentFeeType and
                ' GroupEnrolmentFeeType untouched.
                If Not Object.Equals(Me._centreEnrolmentFeeType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreEnrolmentFeeType", Me._centreEnrolmentFeeType)
                    Me._centreEnrolmentFeeType = value
                    Me.OnPropertyChanged("CentreEnrolmentFeeType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreEnrolmentFee() As Decimal
            
            '<summary>
            'CentreEnrolmentFee
            '</summary>
            Get
                Return Me._centreEnrolmentFee
            End Get
            
            Set
                If Not Object.Equals(Me._centreEnrolmentFee, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreEnrolmentFee", Me._centreEnrolmentFee)
                    Me._centreEnrolmentFee = value
                    Me.OnPropertyChanged("CentreEnrolmentFee")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreEnrolmentText() As String
            
            '<summary>
            'CentreEnrolmentText
            '</summary>
            Get
                Return Me._centreEnrolmentText
            End Get
            
            Set
                If Not Object.Equals(Me._centreEnrolmentText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreEnrolmentText", Me._centreEnrolmentText)
                    Me._centreEnrolmentText = value
                    Me.OnPropertyChanged("CentreEnrolmentText")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreEnrolmentRemission() As Byte
            
            '<summary>
            'CentreEnrolmentRemission
            '</summary>
            Get
                Return Me._centreEnrolmentRemission
            End Get
            
            Set
                If Not Object.Equals(Me._centreEnrolmentRemission, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreEnrolmentRemission", Me._centreEnrolmentRemission)
                    Me._centreEnrolmentRemission = value
                    Me.OnPropertyChanged("CentreEnrolmentRemission")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Centre1Discount() As Single
            
            '<summary>
            'Centre1Discount
            '</summary>
            Get
                Return Me._centre1Discount
            End Get
            
            Set
                ' The tracker key is a plain string that must equal the property name. A typo
                ' would file the original value under a key that matches no property.
                If Not Object.Equals(Me._centre1Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Centre1Discount", Me._centre1Discount)
                    Me._centre1Discount = value
                    Me.OnPropertyChanged("Centre1Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Centre2Discount() As Single
            
            '<summary>
            'Centre2Discount
            '</summary>
            Get
                Return Me._centre2Discount
            End Get
            
            Set
                If Not Object.Equals(Me._centre2Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Centre2Discount", Me._centre2Discount)
                    Me._centre2Discount = value
                    Me.OnPropertyChanged("Centre2Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Centre3Discount() As Single
            
            '<summary>
            'Centre3Discount
            '</summary>
            Get
                Return Me._centre3Discount
            End Get
            
            Set
                If Not Object.Equals(Me._centre3Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Centre3Discount", Me._centre3Discount)
                    Me._centre3Discount = value
                    Me.OnPropertyChanged("Centre3Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Centre4Discount() As Single
            
            '<summary>
            'Centre4Discount
            '</summary>
            Get
                Return Me._centre4Discount
            End Get
            
            Set
                If Not Object.Equals(Me._centre4Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Centre4Discount", Me._centre4Discount)
                    Me._centre4Discount = value
                    Me.OnPropertyChanged("Centre4Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreXDiscount() As Single
            
            '<summary>
            'CentreXDiscount
            '</summary>
            Get
                Return Me._centreXDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._centreXDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreXDiscount", Me._centreXDiscount)
                    Me._centreXDiscount = value
                    Me.OnPropertyChanged("CentreXDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupCharge() As String
            
            '<summary>
            'GroupCharge
            '</summary>
            Get
                Return Me._groupCharge
            End Get
            
            Set
                If Not Object.Equals(Me._groupCharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupCharge", Me._groupCharge)
                    Me._groupCharge = value
                    Me.OnPropertyChanged("GroupCharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupEnrolmentFeeType() As Short
            
            '<summary>
            'GroupEnrolmentFeeType
            '</summary>
            Get
                Return Me._groupEnrolmentFeeType
            End Get
            
            Set
                If Not Object.Equals(Me._groupEnrolmentFeeType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupEnrolmentFeeType", Me._groupEnrolmentFeeType)
                    Me._groupEnrolmentFeeType = value
                    Me.OnPropertyChanged("GroupEnrolmentFeeType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupEnrolmentFee() As Decimal
            
            '<summary>
            'GroupEnrolmentFee
            '</summary>
            Get
                Return Me._groupEnrolmentFee
            End Get
            
            Set
                If Not Object.Equals(Me._groupEnrolmentFee, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupEnrolmentFee", Me._groupEnrolmentFee)
                    Me._groupEnrolmentFee = value
                    Me.OnPropertyChanged("GroupEnrolmentFee")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupEnrolmentText() As String
            
            '<summary>
            'GroupEnrolmentText
            '</summary>
            Get
                Return Me._groupEnrolmentText
            End Get
            
            Set
                If Not Object.Equals(Me._groupEnrolmentText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupEnrolmentText", Me._groupEnrolmentText)
                    Me._groupEnrolmentText = value
                    Me.OnPropertyChanged("GroupEnrolmentText")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupEnrolmentRemission() As Byte
            
            '<summary>
            'GroupEnrolmentRemission
            '</summary>
            Get
                Return Me._groupEnrolmentRemission
            End Get
            
            Set
                If Not Object.Equals(Me._groupEnrolmentRemission, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupEnrolmentRemission", Me._groupEnrolmentRemission)
                    Me._groupEnrolmentRemission = value
                    Me.OnPropertyChanged("GroupEnrolmentRemission")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Group1Discount() As Single
            
            '<summary>
            'Group1Discount
            '</summary>
            Get
                Return Me._group1Discount
            End Get
            
            Set
                ' On an entity whose tracker state is Deleted, the value is still stored and the
                ' event still raised. OnPropertyChanged only leaves the state at Deleted.
                If Not Object.Equals(Me._group1Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Group1Discount", Me._group1Discount)
                    Me._group1Discount = value
                    Me.OnPropertyChanged("Group1Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Group2Discount() As Single
            
            '<summary>
            'Group2Discount
            '</summary>
            Get
                Return Me._group2Discount
            End Get
            
            Set
                If Not Object.Equals(Me._group2Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Group2Discount", Me._group2Discount)
                    Me._group2Discount = value
                    Me.OnPropertyChanged("Group2Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Group3Discount() As Single
            
            '<summary>
            'Group3Discount
            '</summary>
            Get
                Return Me._group3Discount
            End Get
            
            Set
                If Not Object.Equals(Me._group3Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Group3Discount", Me._group3Discount)
                    Me._group3Discount = value
                    Me.OnPropertyChanged("Group3Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Group4Discount() As Single
            
            '<summary>
            'Group4Discount
            '</summary>
            Get
                Return Me._group4Discount
            End Get
            
            Set
                If Not Object.Equals(Me._group4Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Group4Discount", Me._group4Discount)
                    Me._group4Discount = value
                    Me.OnPropertyChanged("Group4Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupXDiscount() As Single
            
            '<summary>
            'GroupXDiscount
            '</summary>
            Get
                Return Me._groupXDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._groupXDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupXDiscount", Me._groupXDiscount)
                    Me._groupXDiscount = value
                    Me.OnPropertyChanged("GroupXDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountType() As String
            
            '<summary>
            'SiblingDiscountType
            '</summary>
            Get
                Return Me._siblingDiscountType
            End Get
            
            Set
                ' Compared as text rather than as a number, so "1" and "01" count as different
                ' values and swapping one for the other is recorded as a change.
                If Not Object.Equals(Me._siblingDiscountType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountType", Me._siblingDiscountType)
                    Me._siblingDiscountType = value
                    Me.OnPropertyChanged("SiblingDiscountType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionEnrolmentFeeType() As Short
            
            '<summary>
            'SubscriptionEnrolmentFeeType
            '</summary>
            Get
                Return Me._subscriptionEnrolmentFeeType
            End Get
            
            Set
                ' On an Added entity the change is recorded and notified, but the state stays
                ' Added. OnPropertyChanged only moves entities that are neither Added nor Deleted.
                If Not Object.Equals(Me._subscriptionEnrolmentFeeType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionEnrolmentFeeType", Me._subscriptionEnrolmentFeeType)
                    Me._subscriptionEnrolmentFeeType = value
                    Me.OnPropertyChanged("SubscriptionEnrolmentFeeType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionEnrolmentFee() As Decimal
            
            '<summary>
            'SubscriptionEnrolmentFee
            '</summary>
            Get
                Return Me._subscriptionEnrolmentFee
            End Get
            
            Set
                If Not Object.Equals(Me._subscriptionEnrolmentFee, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionEnrolmentFee", Me._subscriptionEnrolmentFee)
                    Me._subscriptionEnrolmentFee = value
                    Me.OnPropertyChanged("SubscriptionEnrolmentFee")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionEnrolmentText() As String
            
            '<summary>
            'SubscriptionEnrolmentText
            '</summary>
            Get
                Return Me._subscriptionEnrolmentText
            End Get
            
            Set
                If Not Object.Equals(Me._subscriptionEnrolmentText, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionEnrolmentText", Me._subscriptionEnrolmentText)
                    Me._subscriptionEnrolmentText = value
                    Me.OnPropertyChanged("SubscriptionEnrolmentText")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionEnrolmentRemission() As Byte
            
            '<summary>
            'SubscriptionEnrolmentRemission
            '</summary>
            Get
                Return Me._subscriptionEnrolmentRemission
            End Get
            
            Set
                If Not Object.Equals(Me._subscriptionEnrolmentRemission, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionEnrolmentRemission", Me._subscriptionEnrolmentRemission)
                    Me._subscriptionEnrolmentRemission = value
                    Me.OnPropertyChanged("SubscriptionEnrolmentRemission")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionCharge() As String
            
            '<summary>
            'SubscriptionCharge
            '</summary>
            Get
                Return Me._subscriptionCharge
            End Get
            
            Set
                ' In the subscription block the charge follows the enrolment fields, while the
                ' school, centre and group blocks declare the charge first. GetDataboundProperties
                ' keeps the same order.
                If Not Object.Equals(Me._subscriptionCharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionCharge", Me._subscriptionCharge)
                    Me._subscriptionCharge = value
                    Me.OnPropertyChanged("SubscriptionCharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Subscription1Discount() As Single
            
            '<summary>
            'Subscription1Discount
            '</summary>
            Get
                Return Me._subscription1Discount
            End Get
            
            Set
                If Not Object.Equals(Me._subscription1Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Subscription1Discount", Me._subscription1Discount)
                    Me._subscription1Discount = value
                    Me.OnPropertyChanged("Subscription1Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Subscription2Discount() As Single
            
            '<summary>
            'Subscription2Discount
            '</summary>
            Get
                Return Me._subscription2Discount
            End Get
            
            Set
                If Not Object.Equals(Me._subscription2Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Subscription2Discount", Me._subscription2Discount)
                    Me._subscription2Discount = value
                    Me.OnPropertyChanged("Subscription2Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Subscription3Discount() As Single
            
            '<summary>
            'Subscription3Discount
            '</summary>
            Get
                Return Me._subscription3Discount
            End Get
            
            Set
                If Not Object.Equals(Me._subscription3Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Subscription3Discount", Me._subscription3Discount)
                    Me._subscription3Discount = value
                    Me.OnPropertyChanged("Subscription3Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Subscription4Discount() As Single
            
            '<summary>
            'Subscription4Discount
            '</summary>
            Get
                Return Me._subscription4Discount
            End Get
            
            Set
                If Not Object.Equals(Me._subscription4Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Subscription4Discount", Me._subscription4Discount)
                    Me._subscription4Discount = value
                    Me.OnPropertyChanged("Subscription4Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionXDiscount() As Single
            
            '<summary>
            'SubscriptionXDiscount
            '</summary>
            Get
                Return Me._subscriptionXDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._subscriptionXDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionXDiscount", Me._subscriptionXDiscount)
                    Me._subscriptionXDiscount = value
                    Me.OnPropertyChanged("SubscriptionXDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Sibling1Discount() As Single
            
            '<summary>
            'Sibling1Discount
            '</summary>
            Get
                Return Me._sibling1Discount
            End Get
            
            Set
                ' Independent of the per-scope discounts. Setting it records and notifies only
                ' Sibling1Discount.
                If Not Object.Equals(Me._sibling1Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Sibling1Discount", Me._sibling1Discount)
                    Me._sibling1Discount = value
                    Me.OnPropertyChanged("Sibling1Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Sibling2Discount() As Single
            
            '<summary>
            'Sibling2Discount
            '</summary>
            Get
                Return Me._sibling2Discount
            End Get
            
            Set
                If Not Object.Equals(Me._sibling2Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Sibling2Discount", Me._sibling2Discount)
                    Me._sibling2Discount = value
                    Me.OnPropertyChanged("Sibling2Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Sibling3Discount() As Single
            
            '<summary>
            'Sibling3Discount
            '</summary>
            Get
                Return Me._sibling3Discount
            End Get
            
            Set
                If Not Object.Equals(Me._sibling3Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Sibling3Discount", Me._sibling3Discount)
                    Me._sibling3Discount = value
                    Me.OnPropertyChanged("Sibling3Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Sibling4Discount() As Single
            
            '<summary>
            'Sibling4Discount
            '</summary>
            Get
                Return Me._sibling4Discount
            End Get
            
            Set
                If Not Object.Equals(Me._sibling4Discount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Sibling4Discount", Me._sibling4Discount)
                    Me._sibling4Discount = value
                    Me.OnPropertyChanged("Sibling4Discount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingXDiscount() As Single
            
            '<summary>
            'SiblingXDiscount
            '</summary>
            Get
                Return Me._siblingXDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._siblingXDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingXDiscount", Me._siblingXDiscount)
                    Me._siblingXDiscount = value
                    Me.OnPropertyChanged("SiblingXDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyToSchoolTuition() As Boolean
            
            '<summary>
            'SiblingDiscountApplyToSchoolTuition
            '</summary>
            Get
                Return Me._siblingDiscountApplyToSchoolTuition
            End Get
            
            Set
                ' A Boolean compare, so assigning True over True is ignored. A bound control set
                ' back to its current value raises nothing.
                If Not Object.Equals(Me._siblingDiscountApplyToSchoolTuition, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyToSchoolTuition", Me._siblingDiscountApplyToSchoolTuition)
                    Me._siblingDiscountApplyToSchoolTuition = value
                    Me.OnPropertyChanged("SiblingDiscountApplyToSchoolTuition")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyToCentreTuition() As Boolean
            
            '<summary>
            'SiblingDiscountApplyToCentreTuition
            '</summary>
            Get
                Return Me._siblingDiscountApplyToCentreTuition
            End Get
            
            Set
                If Not Object.Equals(Me._siblingDiscountApplyToCentreTuition, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyToCentreTuition", Me._siblingDiscountApplyToCentreTuition)
                    Me._siblingDiscountApplyToCentreTuition = value
                    Me.OnPropertyChanged("SiblingDiscountApplyToCentreTuition")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyToGroupMembership() As Boolean
            
            '<summary>
            'SiblingDiscountApplyToGroupMembership
            '</summary>
            Get
                Return Me._siblingDiscountApplyToGroupMembership
            End Get
            
            Set
                If Not Object.Equals(Me._siblingDiscountApplyToGroupMembership, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyToGroupMembership", Me._siblingDiscountApplyToGroupMembership)
                    Me._siblingDiscountApplyToGroupMembership = value
                    Me.OnPropertyChanged("SiblingDiscountApplyToGroupMembership")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyToResourceHire() As Boolean
            
            '<summary>
            'SiblingDiscountApplyToResourceHire
            '</summary>
            Get
                Return Me._siblingDiscountApplyToResourceHire
            End Get
            
            Set
                If Not Object.Equals(Me._siblingDiscountApplyToResourceHire, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyToResourceHire", Me._siblingDiscountApplyToResourceHire)
                    Me._siblingDiscountApplyToResourceHire = value
                    Me.OnPropertyChanged("SiblingDiscountApplyToResourceHire")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyToSubscription() As Boolean
            
            '<summary>
            'SiblingDiscountApplyToSubscription
            '</summary>
            Get
                Return Me._siblingDiscountApplyToSubscription
            End Get
            
            Set
                If Not Object.Equals(Me._siblingDiscountApplyToSubscription, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyToSubscription", Me._siblingDiscountApplyToSubscription)
                    Me._siblingDiscountApplyToSubscription = value
                    Me.OnPropertyChanged("SiblingDiscountApplyToSubscription")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetterCount() As Short
            
            '<summary>
            'DebtLetterCount
            '</summary>
            Get
                Return Me._debtLetterCount
            End Get
            
            Set
                ' Any Short is accepted. The setter does not compare the count with the four
                ' DebtLetterNDays values, so a count of 6 is stored even though only four day
                ' fields exist.
                If Not Object.Equals(Me._debtLetterCount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetterCount", Me._debtLetterCount)
                    Me._debtLetterCount = value
                    Me.OnPropertyChanged("DebtLetterCount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetter1Days() As Short
            
            '<summary>
            'DebtLetter1Days
            '</summary>
            Get
                Return Me._debtLetter1Days
            End Get
            
            Set
                ' No ordering is kept between the four day values. DebtLetter2Days may be set
                ' lower than DebtLetter1Days and is stored unchanged.
                If Not Object.Equals(Me._debtLetter1Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetter1Days", Me._debtLetter1Days)
                    Me._debtLetter1Days = value
                    Me.OnPropertyChanged("DebtLetter1Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetter2Days() As Short
            
            '<summary>
            'DebtLetter2Days
            '</summary>
            Get
                Return Me._debtLetter2Days
            End Get
            
            Set
                If Not Object.Equals(Me._debtLetter2Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetter2Days", Me._debtLetter2Days)
                    Me._debtLetter2Days = value
                    Me.OnPropertyChanged("DebtLetter2Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetter3Days() As Short
            
            '<summary>
            'DebtLetter3Days
            '</summary>
            Get
                Return Me._debtLetter3Days
            End Get
            
            Set
                If Not Object.Equals(Me._debtLetter3Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetter3Days", Me._debtLetter3Days)
                    Me._debtLetter3Days = value
                    Me.OnPropertyChanged("DebtLetter3Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetter4Days() As Short
            
            '<summary>
            'DebtLetter4Days
            '</summary>
            Get
                Return Me._debtLetter4Days
            End Get
            
            Set
                If Not Object.Equals(Me._debtLetter4Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetter4Days", Me._debtLetter4Days)
                    Me._debtLetter4Days = value
                    Me.OnPropertyChanged("DebtLetter4Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DebtLetterLevel() As Short
            
            '<summary>
            'DebtLetterLevel
            '</summary>
            Get
                Return Me._debtLetterLevel
            End Get
            
            Set
                If Not Object.Equals(Me._debtLetterLevel, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DebtLetterLevel", Me._debtLetterLevel)
                    Me._debtLetterLevel = value
                    Me.OnPropertyChanged("DebtLetterLevel")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Minlettervalue() As Decimal
            
            '<summary>
            'Minlettervalue
            '</summary>
            Get
                Return Me._minlettervalue
            End Get
            
            Set
                ' The tracker key, the event name and the GetDataboundProperties entry all use
                ' "Minlettervalue" exactly, so renaming the property means changing all three
                ' strings.
                If Not Object.Equals(Me._minlettervalue, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Minlettervalue", Me._minlettervalue)
                    Me._minlettervalue = value
                    Me.OnPropertyChanged("Minlettervalue")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property Minletterprogressvalue() As Decimal
            
            '<summary>
            'Minletterprogressvalue
            '</summary>
            Get
                Return Me._minletterprogressvalue
            End Get
            
            Set
                If Not Object.Equals(Me._minletterprogressvalue, value) Then
                    Me.ChangeTracker.RecordOriginalValue("Minletterprogressvalue", Me._minletterprogressvalue)
                    Me._minletterprogressvalue = value
                    Me.OnPropertyChanged("Minletterprogressvalue")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property TeacherDebtLetters() As Boolean
            
            '<summary>
            'TeacherDebtLetters
            '</summary>
            Get
                Return Me._teacherDebtLetters
            End Get
            
            Set
                If Not Object.Equals(Me._teacherDebtLetters, value) Then
                    Me.ChangeTracker.RecordOriginalValue("TeacherDebtLetters", Me._teacherDebtLetters)
                    Me._teacherDebtLetters = value
                    Me.OnPropertyChanged("TeacherDebtLetters")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetters() As Boolean
            
            '<summary>
            'SchoolDebtLetters
            '</summary>
            Get
                Return Me._schoolDebtLetters
            End Get
            
            Set
                If Not Object.Equals(Me._schoolDebtLetters, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetters", Me._schoolDebtLetters)
                    Me._schoolDebtLetters = value
                    Me.OnPropertyChanged("SchoolDebtLetters")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property TeacherSchoolLetterNo() As Short
            
            '<summary>
            'TeacherSchoolLetterNo
            '</summary>
            Get
                Return Me._teacherSchoolLetterNo
            End Get
            
            Set
                ' A Short number stored as given. Nothing here checks it against DebtLetterCount.
                If Not Object.Equals(Me._teacherSchoolLetterNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("TeacherSchoolLetterNo", Me._teacherSchoolLetterNo)
                    Me._teacherSchoolLetterNo = value
                    Me.OnPropertyChanged("TeacherSchoolLetterNo")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncludeFullRemissionPupilsInLetters() As Boolean
            
            '<summary>
            'IncludeFullRemissionPupilsInLetters
            '</summary>
            Get
                Return Me._includeFullRemissionPupilsInLetters
            End Get
            
            Set
                If Not Object.Equals(Me._includeFullRemissionPupilsInLetters, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncludeFullRemissionPupilsInLetters", Me._includeFullRemissionPupilsInLetters)
                    Me._includeFullRemissionPupilsInLetters = value
                    Me.OnPropertyChanged("IncludeFullRemissionPupilsInLetters")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolInvoiceTitle() As String
            
            '<summary>
            'SchoolInvoiceTitle
            '</summary>
            Get
                Return Me._schoolInvoiceTitle
            End Get
            
            Set
                ' A free-text title, stored and tracked like the other strings, with a
                ' case-sensitive comparison.
                If Not Object.Equals(Me._schoolInvoiceTitle, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolInvoiceTitle", Me._schoolInvoiceTitle)
                    Me._schoolInvoiceTitle = value
                    Me.OnPropertyChanged("SchoolInvoiceTitle")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DirectInvoiceTitle() As String
            
            '<summary>
            'DirectInvoiceTitle
            '</summary>
            Get
                Return Me._directInvoiceTitle
            End Get
            
            Set
                If Not Object.Equals(Me._directInvoiceTitle, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DirectInvoiceTitle", Me._directInvoiceTitle)
                    Me._directInvoiceTitle = value
                    Me.OnPropertyChanged("DirectInvoiceTitle")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ApplyVatToSchools() As Short
            
            '<summary>
            'ApplyVatToSchools
            '</summary>
            Get
                Return Me._applyVatToSchools
            End Get
            
            Set
                ' Compared as Short, so 1 and 2 are distinct stored values. Code that treats it as
                ' a Boolean must convert explicitly under Option Strict.
                If Not Object.Equals(Me._applyVatToSchools, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ApplyVatToSchools", Me._applyVatToSchools)
                    Me._applyVatToSchools = value
                    Me.OnPropertyChanged("ApplyVatToSchools")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ApplyVatToAdults() As Boolean
            
            '<summary>
            'ApplyVatToAdults
            '</summary>
            Get
                Return Me._applyVatToAdults
            End Get
            
            Set
                If Not Object.Equals(Me._applyVatToAdults, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ApplyVatToAdults", Me._applyVatToAdults)
                    Me._applyVatToAdults = value
                    Me.OnPropertyChanged("ApplyVatToAdults")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ApplyVatToPayers() As Boolean
            
            '<summary>
            'ApplyVatToPayers
            '</summary>
            Get
                Return Me._applyVatToPayers
            End Get
            
            Set
                If Not Object.Equals(Me._applyVatToPayers, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ApplyVatToPayers", Me._applyVatToPayers)
                    Me._applyVatToPayers = value
                    Me.OnPropertyChanged("ApplyVatToPayers")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ApplyVatToJuniors() As Boolean
            
            '<summary>
            'ApplyVatToJuniors
            '</summary>
            Get
                Return Me._applyVatToJuniors
            End Get
            
            Set
                If Not Object.Equals(Me._applyVatToJuniors, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ApplyVatToJuniors", Me._applyVatToJuniors)
                    Me._applyVatToJuniors = value
                    Me.OnPropertyChanged("ApplyVatToJuniors")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DefaultVatRate() As Single
            
            '<summary>
            'DefaultVatRate
            '</summary>
            Get
                Return Me._defaultVatRate
            End Get
            
            Set
                ' Single.Equals compares the stored Single values. 17.5 and 17.50001 differ and
                ' are recorded, while two inputs that round to the same Single compare equal and
                ' are ignored.
                If Not Object.Equals(Me._defaultVatRate, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultVatRate", Me._defaultVatRate)
                    Me._defaultVatRate = value
                    Me.OnPropertyChanged("DefaultVatRate")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property VATCode() As System.Nullable(Of System.Guid)
            
            '<summary>
            'VATCode
            '</summary>
            Get
                Return Me._vATCode
            End Get
            
            Set
                ' A boxed Nullable(Of Guid) compares as its inner Guid or as Nothing. Nothing to a
                ' Guid, or one Guid to another, is a change; Nothing to Nothing is not. No
                ' navigation is cleared because none exists for this key.
                If Not Object.Equals(Me._vATCode, value) Then
                    Me.ChangeTracker.RecordOriginalValue("VATCode", Me._vATCode)
                    Me._vATCode = value
                    Me.OnPropertyChanged("VATCode")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property FinancialControllerTitle() As String
            
            '<summary>
            'FinancialControllerTitle
            '</summary>
            Get
                Return Me._financialControllerTitle
            End Get
            
            Set
                If Not Object.Equals(Me._financialControllerTitle, value) Then
                    Me.ChangeTracker.RecordOriginalValue("FinancialControllerTitle", Me._financialControllerTitle)
                    Me._financialControllerTitle = value
                    Me.OnPropertyChanged("FinancialControllerTitle")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property FinancialControllerFirstName() As String
            
            '<summary>
            'FinancialControllerFirstName
            '</summary>
            Get
                Return Me._financialControllerFirstName
            End Get
            
            Set
                If Not Object.Equals(Me._financialControllerFirstName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("FinancialControllerFirstName", Me._financialControllerFirstName)
                    Me._financialControllerFirstName = value
                    Me.OnPropertyChanged("FinancialControllerFirstName")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property FinancialControllerLastName() As String
            
            '<summary>
            'FinancialControllerLastName
            '</summary>
            Get
                Return Me._financialControllerLastName
            End Get
            
            Set
                If Not Object.Equals(Me._financialControllerLastName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("FinancialControllerLastName", Me._financialControllerLastName)
                    Me._financialControllerLastName = value
                    Me.OnPropertyChanged("FinancialControllerLastName")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncRemissionLinesOnParentInvoice() As Boolean
            
            '<summary>
            'IncRemissionLinesOnParentInvoice
            '</summary>
            Get
                Return Me._incRemissionLinesOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._incRemissionLinesOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncRemissionLinesOnParentInvoice", Me._incRemissionLinesOnParentInvoice)
                    Me._incRemissionLinesOnParentInvoice = value
                    Me.OnPropertyChanged("IncRemissionLinesOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncRefIDOnParentInvoice() As Boolean
            
            '<summary>
            'IncRefIDOnParentInvoice
            '</summary>
            Get
                Return Me._incRefIDOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._incRefIDOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncRefIDOnParentInvoice", Me._incRefIDOnParentInvoice)
                    Me._incRefIDOnParentInvoice = value
                    Me.OnPropertyChanged("IncRefIDOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncSerialNoOnParentInvoice() As Boolean
            
            '<summary>
            'IncSerialNoOnParentInvoice
            '</summary>
            Get
                Return Me._incSerialNoOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._incSerialNoOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncSerialNoOnParentInvoice", Me._incSerialNoOnParentInvoice)
                    Me._incSerialNoOnParentInvoice = value
                    Me.OnPropertyChanged("IncSerialNoOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncTeacherOnParentInvoice() As Boolean
            
            '<summary>
            'IncTeacherOnParentInvoice
            '</summary>
            Get
                Return Me._incTeacherOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._incTeacherOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncTeacherOnParentInvoice", Me._incTeacherOnParentInvoice)
                    Me._incTeacherOnParentInvoice = value
                    Me.OnPropertyChanged("IncTeacherOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property incTeacherNameOnSchoolInvoices() As Boolean
            
            '<summary>
            'incTeacherNameOnSchoolInvoices
            '</summary>
            Get
                Return Me._incTeacherNameOnSchoolInvoices
            End Get
            
            Set
                ' The property starts with a lower-case letter, and the tracker key and event name
                ' repeat that exact spelling. Any code matching on the string has to use it too.
                If Not Object.Equals(Me._incTeacherNameOnSchoolInvoices, value) Then
                    Me.ChangeTracker.RecordOriginalValue("incTeacherNameOnSchoolInvoices", Me._incTeacherNameOnSchoolInvoices)
                    Me._incTeacherNameOnSchoolInvoices = value
                    Me.OnPropertyChanged("incTeacherNameOnSchoolInvoices")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property incNonDeliveredZeroChargeItemsOnSchoolInvoices() As Boolean
            
            '<summary>
            'incNonDeliveredZeroChargeItemsOnSchoolInvoices
            '</summary>
            Get
                Return Me._incNonDeliveredZeroChargeItemsOnSchoolInvoices
            End Get
            
            Set
                If Not Object.Equals(Me._incNonDeliveredZeroChargeItemsOnSchoolInvoices, value) Then
                    Me.ChangeTracker.RecordOriginalValue("incNonDeliveredZeroChargeItemsOnSchoolInvoices", Me._incNonDeliveredZeroChargeItemsOnSchoolInvoices)
                    Me._incNonDeliveredZeroChargeItemsOnSchoolInvoices = value
                    Me.OnPropertyChanged("incNonDeliveredZeroChargeItemsOnSchoolInvoices")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncRefIdOnSchoolBilling() As Boolean
            
            '<summary>
            'IncRefIdOnSchoolBilling
            '</summary>
            Get
                Return Me._incRefIdOnSchoolBilling
            End Get
            
            Set
                If Not Object.Equals(Me._incRefIdOnSchoolBilling, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncRefIdOnSchoolBilling", Me._incRefIdOnSchoolBilling)
                    Me._incRefIdOnSchoolBilling = value
                    Me.OnPropertyChanged("IncRefIdOnSchoolBilling")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncSerialNoOnSchoolBilling() As Boolean
            
            '<summary>
            'IncSerialNoOnSchoolBilling
            '</summary>
            Get
                Return Me._incSerialNoOnSchoolBilling
            End Get
            
            Set
                If Not Object.Equals(Me._incSerialNoOnSchoolBilling, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncSerialNoOnSchoolBilling", Me._incSerialNoOnSchoolBilling)
                    Me._incSerialNoOnSchoolBilling = value
                    Me.OnPropertyChanged("IncSerialNoOnSchoolBilling")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property PaymentPeriod() As Byte
            
            '<summary>
            'PaymentPeriod
            '</summary>
            Get
                Return Me._paymentPeriod
            End Get
            
            Set
                ' A Byte period, limited to 0 to 255 and tracked like the other Byte fields.
                If Not Object.Equals(Me._paymentPeriod, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PaymentPeriod", Me._paymentPeriod)
                    Me._paymentPeriod = value
                    Me.OnPropertyChanged("PaymentPeriod")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property AllowNegativePostings() As Boolean
            
            '<summary>
            'AllowNegativePostings
            '</summary>
            Get
                Return Me._allowNegativePostings
            End Get
            
            Set
                If Not Object.Equals(Me._allowNegativePostings, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AllowNegativePostings", Me._allowNegativePostings)
                    Me._allowNegativePostings = value
                    Me.OnPropertyChanged("AllowNegativePostings")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ManualDebtorAccountNo() As Boolean
            
            '<summary>
            'ManualDebtorAccountNo
            '</summary>
            Get
                Return Me._manualDebtorAccountNo
            End Get
            
            Set
                If Not Object.Equals(Me._manualDebtorAccountNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ManualDebtorAccountNo", Me._manualDebtorAccountNo)
                    Me._manualDebtorAccountNo = value
                    Me.OnPropertyChanged("ManualDebtorAccountNo")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property RequireCreditAuthorisation() As Boolean
            
            '<summary>
            'RequireCreditAuthorisation
            '</summary>
            Get
                Return Me._requireCreditAuthorisation
            End Get
            
            Set
                If Not Object.Equals(Me._requireCreditAuthorisation, value) Then
                    Me.ChangeTracker.RecordOriginalValue("RequireCreditAuthorisation", Me._requireCreditAuthorisation)
                    Me._requireCreditAuthorisation = value
                    Me.OnPropertyChanged("RequireCreditAuthorisation")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncludeAdultsInSiblingDiscount() As Boolean
            
            '<summary>
            'IncludeAdultsInSiblingDiscount
            '</summary>
            Get
                Return Me._includeAdultsInSiblingDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._includeAdultsInSiblingDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncludeAdultsInSiblingDiscount", Me._includeAdultsInSiblingDiscount)
                    Me._includeAdultsInSiblingDiscount = value
                    Me.OnPropertyChanged("IncludeAdultsInSiblingDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SiblingDiscountApplyIfMultiActivityDiscount() As Boolean
            
            '<summary>
            'SiblingDiscountApplyIfMultiActivityDiscount
            '</summary>
            Get
                Return Me._siblingDiscountApplyIfMultiActivityDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._siblingDiscountApplyIfMultiActivityDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SiblingDiscountApplyIfMultiActivityDiscount", Me._siblingDiscountApplyIfMultiActivityDiscount)
                    Me._siblingDiscountApplyIfMultiActivityDiscount = value
                    Me.OnPropertyChanged("SiblingDiscountApplyIfMultiActivityDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property WriteOffExpenseCode() As System.Nullable(Of System.Guid)
            
            '<summary>
            'WriteOffExpenseCode
            '</summary>
            Get
                Return Me._writeOffExpenseCode
            End Get
            
            Set
                ' Like VATCode, a nullable Guid with no navigation. Setting it to Nothing needs no
                ' related-object cleanup, and GetParentEntityType returns Nothing for its name.
                If Not Object.Equals(Me._writeOffExpenseCode, value) Then
                    Me.ChangeTracker.RecordOriginalValue("WriteOffExpenseCode", Me._writeOffExpenseCode)
                    Me._writeOffExpenseCode = value
                    Me.OnPropertyChanged("WriteOffExpenseCode")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CalculateRemissionBeforeSubsidy() As Boolean
            
            '<summary>
            'CalculateRemissionBeforeSubsidy
            '</summary>
            Get
                Return Me._calculateRemissionBeforeSubsidy
            End Get
            
            Set
                If Not Object.Equals(Me._calculateRemissionBeforeSubsidy, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CalculateRemissionBeforeSubsidy", Me._calculateRemissionBeforeSubsidy)
                    Me._calculateRemissionBeforeSubsidy = value
                    Me.OnPropertyChanged("CalculateRemissionBeforeSubsidy")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property ShowSubscriptionPaidItemsOnInvoice() As Boolean
            
            '<summary>
            'ShowSubscriptionPaidItemsOnInvoice
            '</summary>
            Get
                Return Me._showSubscriptionPaidItemsOnInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._showSubscriptionPaidItemsOnInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("ShowSubscriptionPaidItemsOnInvoice", Me._showSubscriptionPaidItemsOnInvoice)
                    Me._showSubscriptionPaidItemsOnInvoice = value
                    Me.OnPropertyChanged("ShowSubscriptionPaidItemsOnInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property PayerInvoiceMethodsAdjustment() As Decimal
            
            '<summary>
            'PayerInvoiceMethodsAdjustment
            '</summary>
            Get
                Return Me._payerInvoiceMethodsAdjustment
            End Get
            
            Set
                ' A Decimal that may be negative; nothing here rejects a value below zero.
                If Not Object.Equals(Me._payerInvoiceMethodsAdjustment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PayerInvoiceMethodsAdjustment", Me._payerInvoiceMethodsAdjustment)
                    Me._payerInvoiceMethodsAdjustment = value
                    Me.OnPropertyChanged("PayerInvoiceMethodsAdjustment")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property PayerLatePaymentSurcharge() As Decimal
            
            '<summary>
            'PayerLatePaymentSurcharge
            '</summary>
            Get
                Return Me._payerLatePaymentSurcharge
            End Get
            
            Set
                If Not Object.Equals(Me._payerLatePaymentSurcharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PayerLatePaymentSurcharge", Me._payerLatePaymentSurcharge)
                    Me._payerLatePaymentSurcharge = value
                    Me.OnPropertyChanged("PayerLatePaymentSurcharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property PayerLatePaymentPeriod() As Short
            
            '<summary>
            'PayerLatePaymentPeriod
            '</summary>
            Get
                Return Me._payerLatePaymentPeriod
            End Get
            
            Set
                ' A Short, unlike the Byte PaymentPeriod, so it can hold values above 255.
                If Not Object.Equals(Me._payerLatePaymentPeriod, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PayerLatePaymentPeriod", Me._payerLatePaymentPeriod)
                    Me._payerLatePaymentPeriod = value
                    Me.OnPropertyChanged("PayerLatePaymentPeriod")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CreateInvoiceWithApplication() As Boolean
            
            '<summary>
            'CreateInvoiceWithApplication
            '</summary>
            Get
                Return Me._createInvoiceWithApplication
            End Get
            
            Set
                If Not Object.Equals(Me._createInvoiceWithApplication, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CreateInvoiceWithApplication", Me._createInvoiceWithApplication)
                    Me._createInvoiceWithApplication = value
                    Me.OnPropertyChanged("CreateInvoiceWithApplication")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property PrintApplicationInvoice() As Boolean
            
            '<summary>
            'PrintApplicationInvoice
            '</summary>
            Get
                Return Me._printApplicationInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._printApplicationInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("PrintApplicationInvoice", Me._printApplicationInvoice)
                    Me._printApplicationInvoice = value
                    Me.OnPropertyChanged("PrintApplicationInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseCreditReasons() As Boolean
            
            '<summary>
            'UseCreditReasons
            '</summary>
            Get
                Return Me._useCreditReasons
            End Get
            
            Set
                If Not Object.Equals(Me._useCreditReasons, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseCreditReasons", Me._useCreditReasons)
                    Me._useCreditReasons = value
                    Me.OnPropertyChanged("UseCreditReasons")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property LateStartDiscount() As Single
            
            '<summary>
            'LateStartDiscount
            '</summary>
            Get
                Return Me._lateStartDiscount
            End Get
            
            Set
                ' Single precision, with the same NaN and signed-zero equality rules as the other
                ' discounts.
                If Not Object.Equals(Me._lateStartDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("LateStartDiscount", Me._lateStartDiscount)
                    Me._lateStartDiscount = value
                    Me.OnPropertyChanged("LateStartDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property EarlyFinishDiscount() As Single
            
            '<summary>
            'EarlyFinishDiscount
            '</summary>
            Get
                Return Me._earlyFinishDiscount
            End Get
            
            Set
                If Not Object.Equals(Me._earlyFinishDiscount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("EarlyFinishDiscount", Me._earlyFinishDiscount)
                    Me._earlyFinishDiscount = value
                    Me.OnPropertyChanged("EarlyFinishDiscount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseInvoiceSets() As Boolean
            
            '<summary>
            'UseInvoiceSets
            '</summary>
            Get
                Return Me._useInvoiceSets
            End Get
            
            Set
                If Not Object.Equals(Me._useInvoiceSets, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseInvoiceSets", Me._useInvoiceSets)
                    Me._useInvoiceSets = value
                    Me.OnPropertyChanged("UseInvoiceSets")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseActivityRateRules() As Boolean
            
            '<summary>
            'UseActivityRateRules
            '</summary>
            Get
                Return Me._useActivityRateRules
            End Get
            
            Set
                If Not Object.Equals(Me._useActivityRateRules, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseActivityRateRules", Me._useActivityRateRules)
                    Me._useActivityRateRules = value
                    Me.OnPropertyChanged("UseActivityRateRules")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseActivityRateLedgerCode() As Boolean
            
            '<summary>
            'UseActivityRateLedgerCode
            '</summary>
            Get
                Return Me._useActivityRateLedgerCode
            End Get
            
            Set
                If Not Object.Equals(Me._useActivityRateLedgerCode, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseActivityRateLedgerCode", Me._useActivityRateLedgerCode)
                    Me._useActivityRateLedgerCode = value
                    Me.OnPropertyChanged("UseActivityRateLedgerCode")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseTuitionCredit() As Boolean
            
            '<summary>
            'UseTuitionCredit
            '</summary>
            Get
                Return Me._useTuitionCredit
            End Get
            
            Set
                If Not Object.Equals(Me._useTuitionCredit, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseTuitionCredit", Me._useTuitionCredit)
                    Me._useTuitionCredit = value
                    Me.OnPropertyChanged("UseTuitionCredit")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupFundingSource() As String
            
            '<summary>
            'GroupFundingSource
            '</summary>
            Get
                Return Me._groupFundingSource
            End Get
            
            Set
                ' A free-text String compared case-sensitively. The subscription and scope funding
                ' strings further down are separate fields with separate tracking.
                If Not Object.Equals(Me._groupFundingSource, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupFundingSource", Me._groupFundingSource)
                    Me._groupFundingSource = value
                    Me.OnPropertyChanged("GroupFundingSource")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolMinLetterValue() As Decimal
            
            '<summary>
            'SchoolMinLetterValue
            '</summary>
            Get
                Return Me._schoolMinLetterValue
            End Get
            
            Set
                If Not Object.Equals(Me._schoolMinLetterValue, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolMinLetterValue", Me._schoolMinLetterValue)
                    Me._schoolMinLetterValue = value
                    Me.OnPropertyChanged("SchoolMinLetterValue")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolMinLetterProgressValue() As Decimal
            
            '<summary>
            'SchoolMinLetterProgressValue
            '</summary>
            Get
                Return Me._schoolMinLetterProgressValue
            End Get
            
            Set
                If Not Object.Equals(Me._schoolMinLetterProgressValue, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolMinLetterProgressValue", Me._schoolMinLetterProgressValue)
                    Me._schoolMinLetterProgressValue = value
                    Me.OnPropertyChanged("SchoolMinLetterProgressValue")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetterCount() As Integer
            
            '<summary>
            'SchoolDebtLetterCount
            '</summary>
            Get
                Return Me._schoolDebtLetterCount
            End Get
            
            Set
                ' An Integer, unlike the Short DebtLetterCount. A value of 40000 fits here but
                ' would overflow CShort if copied across.
                If Not Object.Equals(Me._schoolDebtLetterCount, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetterCount", Me._schoolDebtLetterCount)
                    Me._schoolDebtLetterCount = value
                    Me.OnPropertyChanged("SchoolDebtLetterCount")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetter1Days() As Integer
            
            '<summary>
            'SchoolDebtLetter1Days
            '</summary>
            Get
                Return Me._schoolDebtLetter1Days
            End Get
            
            Set
                ' Integer days, so values beyond the Short range of the non-school DebtLetterNDays
                ' fields are accepted here.
                If Not Object.Equals(Me._schoolDebtLetter1Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetter1Days", Me._schoolDebtLetter1Days)
                    Me._schoolDebtLetter1Days = value
                    Me.OnPropertyChanged("SchoolDebtLetter1Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetter2Days() As Integer
            
            '<summary>
            'SchoolDebtLetter2Days
            '</summary>
            Get
                Return Me._schoolDebtLetter2Days
            End Get
            
            Set
                If Not Object.Equals(Me._schoolDebtLetter2Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetter2Days", Me._schoolDebtLetter2Days)
                    Me._schoolDebtLetter2Days = value
                    Me.OnPropertyChanged("SchoolDebtLetter2Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetter3Days() As Integer
            
            '<summary>
            'SchoolDebtLetter3Days
            '</summary>
            Get
                Return Me._schoolDebtLetter3Days
            End Get
            
            Set
                If Not Object.Equals(Me._schoolDebtLetter3Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetter3Days", Me._schoolDebtLetter3Days)
                    Me._schoolDebtLetter3Days = value
                    Me.OnPropertyChanged("SchoolDebtLetter3Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolDebtLetter4Days() As Integer
            
            '<summary>
            'SchoolDebtLetter4Days
            '</summary>
            Get
                Return Me._schoolDebtLetter4Days
            End Get
            
            Set
                If Not Object.Equals(Me._schoolDebtLetter4Days, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolDebtLetter4Days", Me._schoolDebtLetter4Days)
                    Me._schoolDebtLetter4Days = value
                    Me.OnPropertyChanged("SchoolDebtLetter4Days")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseDetailedAllocation() As Boolean
            
            '<summary>
            'UseDetailedAllocation
            '</summary>
            Get
                Return Me._useDetailedAllocation
            End Get
            
            Set
                If Not Object.Equals(Me._useDetailedAllocation, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseDetailedAllocation", Me._useDetailedAllocation)
                    Me._useDetailedAllocation = value
                    Me.OnPropertyChanged("UseDetailedAllocation")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property BankID() As System.Nullable(Of System.Guid)
            
            '<summary>
            'BankID
            '</summary>
            Get
                Return Me._bankID
            End Get
            
            Set
                ' Nothing equals Nothing and identical Guids compare equal, so only a real key
                ' change goes further.
                If Not Object.Equals(Me._bankID, value) Then
                    ' The old key is recorded before any navigation is touched. The original
                    ' therefore reflects the value from before this call, even if the nested reset
                    ' below runs the setter again.
                    Me.ChangeTracker.RecordOriginalValue("BankID", Me._bankID)
                    ' While deserializing, the key and the navigation are taken exactly as read,
                    ' with no cross-check between them.
                    If Not Me.IsDeserializing Then
                        If (Not (Me.tblBank) Is Nothing) Then
                            ' tblBank.Bank is a Guid compared with the new nullable value. If the
                            ' bank holds G1 and value is G2 or Nothing, tblBank is cleared. If
                            ' value is G1, as when FixuptblBank copies the key, the bank is kept.
                            If Not Object.Equals(Me.tblBank.Bank, value) Then
                                ' Clearing the navigation runs FixuptblBank with skipKeys False.
                                ' It removes this entity from the old bank's tblParameterFinances
                                ' and re-enters this setter with an empty BankID. That nested call
                                ' records, clears and notifies, then the outer call assigns value,
                                ' so one assignment raises PropertyChanged for BankID twice.
                                Me.tblBank = Nothing
                            End If
                        End If
                    End If
                    ' Assigned after the navigation check, so the empty key written by the nested
                    ' reset is overwritten and value ends up stored.
                    Me._bankID = value
                    Me.OnPropertyChanged("BankID")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DDLedgerCodeID() As System.Nullable(Of System.Guid)
            
            '<summary>
            'DDLedgerCodeID
            '</summary>
            Get
                Return Me._dDLedgerCodeID
            End Get
            
            Set
                If Not Object.Equals(Me._dDLedgerCodeID, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DDLedgerCodeID", Me._dDLedgerCodeID)
                    If Not Me.IsDeserializing Then
                        If (Not (Me.tblLedgerCodeByDDLedgerCodeID) Is Nothing) Then
                            ' Compares only against the LedgerCodeId of the DD ledger-code
                            ' navigation. The hires ledger-code navigation, though of the same
                            ' type, is not consulted.
                            If Not Object.Equals(Me.tblLedgerCodeByDDLedgerCodeID.LedgerCodeId, value) Then
                                ' Clearing runs FixuptblLedgerCodeByDDLedgerCodeID with skipKeys
                                ' False, which re-enters this setter with an empty key before the
                                ' outer assignment, just as BankID does.
                                Me.tblLedgerCodeByDDLedgerCodeID = Nothing
                            End If
                        End If
                    End If
                    Me._dDLedgerCodeID = value
                    Me.OnPropertyChanged("DDLedgerCodeID")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DDDepartment() As System.Nullable(Of System.Guid)
            
            '<summary>
            'DDDepartment
            '</summary>
            Get
                Return Me._dDDepartment
            End Get
            
            Set
                If Not Object.Equals(Me._dDDepartment, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DDDepartment", Me._dDDepartment)
                    If Not Me.IsDeserializing Then
                        If (Not (Me.tblDepartment) Is Nothing) Then
                            ' The same drop rule, keyed on tblDepartment.Department. A department
                            ' whose Guid differs from the new DDDepartment is detached, so the
                            ' reference and the key cannot disagree.
                            If Not Object.Equals(Me.tblDepartment.Department, value) Then
                                Me.tblDepartment = Nothing
                            End If
                        End If
                    End If
                    Me._dDDepartment = value
                    Me.OnPropertyChanged("DDDepartment")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DDBillingType() As System.Nullable(Of System.Guid)
            
            '<summary>
            'DDBillingType
            '</summary>
            Get
                Return Me._dDBillingType
            End Get
            
            Set
                If Not Object.Equals(Me._dDBillingType, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DDBillingType", Me._dDBillingType)
                    If Not Me.IsDeserializing Then
                        If (Not (Me.tblBillingType) Is Nothing) Then
                            ' The same drop rule, keyed on tblBillingType.BillingType. Clearing it
                            ' also removes this entity from that billing type's
                            ' tblParameterFinances.
                            If Not Object.Equals(Me.tblBillingType.BillingType, value) Then
                                Me.tblBillingType = Nothing
                            End If
                        End If
                    End If
                    Me._dDBillingType = value
                    Me.OnPropertyChanged("DDBillingType")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SubscriptionFundingSource() As String
            
            '<summary>
            'SubscriptionFundingSource
            '</summary>
            Get
                Return Me._subscriptionFundingSource
            End Get
            
            Set
                If Not Object.Equals(Me._subscriptionFundingSource, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SubscriptionFundingSource", Me._subscriptionFundingSource)
                    Me._subscriptionFundingSource = value
                    Me.OnPropertyChanged("SubscriptionFundingSource")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DefaultDebtorAccountNo() As String
            
            '<summary>
            'DefaultDebtorAccountNo
            '</summary>
            Get
                Return Me._defaultDebtorAccountNo
            End Get
            
            Set
                If Not Object.Equals(Me._defaultDebtorAccountNo, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultDebtorAccountNo", Me._defaultDebtorAccountNo)
                    Me._defaultDebtorAccountNo = value
                    Me.OnPropertyChanged("DefaultDebtorAccountNo")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseDirectDebit() As System.Nullable(Of Boolean)
            
            '<summary>
            'UseDirectDebit
            '</summary>
            Get
                Return Me._useDirectDebit
            End Get
            
            Set
                If Not Object.Equals(Me._useDirectDebit, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseDirectDebit", Me._useDirectDebit)
                    Me._useDirectDebit = value
                    Me.OnPropertyChanged("UseDirectDebit")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseAlternateDDRate() As Boolean
            
            '<summary>
            'UseAlternateDDRate
            '</summary>
            Get
                Return Me._useAlternateDDRate
            End Get
            
            Set
                If Not Object.Equals(Me._useAlternateDDRate, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseAlternateDDRate", Me._useAlternateDDRate)
                    Me._useAlternateDDRate = value
                    Me.OnPropertyChanged("UseAlternateDDRate")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseFundingShortDsc() As Boolean
            
            '<summary>
            'UseFundingShortDsc
            '</summary>
            Get
                Return Me._useFundingShortDsc
            End Get
            
            Set
                If Not Object.Equals(Me._useFundingShortDsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseFundingShortDsc", Me._useFundingShortDsc)
                    Me._useFundingShortDsc = value
                    Me.OnPropertyChanged("UseFundingShortDsc")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseActivityRasteShortDsc() As Boolean
            
            '<summary>
            'UseActivityRasteShortDsc
            '</summary>
            Get
                Return Me._useActivityRasteShortDsc
            End Get
            
            Set
                If Not Object.Equals(Me._useActivityRasteShortDsc, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseActivityRasteShortDsc", Me._useActivityRasteShortDsc)
                    Me._useActivityRasteShortDsc = value
                    Me.OnPropertyChanged("UseActivityRasteShortDsc")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property OverallHighestCharge() As Boolean
            
            '<summary>
            'OverallHighestCharge
            '</summary>
            Get
                Return Me._overallHighestCharge
            End Get
            
            Set
                If Not Object.Equals(Me._overallHighestCharge, value) Then
                    Me.ChangeTracker.RecordOriginalValue("OverallHighestCharge", Me._overallHighestCharge)
                    Me._overallHighestCharge = value
                    Me.OnPropertyChanged("OverallHighestCharge")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property GroupNoOfFreeTerms() As Integer
            
            '<summary>
            'GroupNoOfFreeTerms
            '</summary>
            Get
                Return Me._groupNoOfFreeTerms
            End Get
            
            Set
                If Not Object.Equals(Me._groupNoOfFreeTerms, value) Then
                    Me.ChangeTracker.RecordOriginalValue("GroupNoOfFreeTerms", Me._groupNoOfFreeTerms)
                    Me._groupNoOfFreeTerms = value
                    Me.OnPropertyChanged("GroupNoOfFreeTerms")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseSubjectOnParentInvoice() As Boolean
            
            '<summary>
            'UseSubjectOnParentInvoice
            '</summary>
            Get
                Return Me._useSubjectOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._useSubjectOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseSubjectOnParentInvoice", Me._useSubjectOnParentInvoice)
                    Me._useSubjectOnParentInvoice = value
                    Me.OnPropertyChanged("UseSubjectOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncVenueOnParentInvoice() As Boolean
            
            '<summary>
            'IncVenueOnParentInvoice
            '</summary>
            Get
                Return Me._incVenueOnParentInvoice
            End Get
            
            Set
                If Not Object.Equals(Me._incVenueOnParentInvoice, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncVenueOnParentInvoice", Me._incVenueOnParentInvoice)
                    Me._incVenueOnParentInvoice = value
                    Me.OnPropertyChanged("IncVenueOnParentInvoice")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property UseExternalDebt() As Boolean
            
            '<summary>
            'UseExternalDebt
            '</summary>
            Get
                Return Me._useExternalDebt
            End Get
            
            Set
                If Not Object.Equals(Me._useExternalDebt, value) Then
                    Me.ChangeTracker.RecordOriginalValue("UseExternalDebt", Me._useExternalDebt)
                    Me._useExternalDebt = value
                    Me.OnPropertyChanged("UseExternalDebt")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property HideLookedAfterChildNamesOnInvoices() As Boolean
            
            '<summary>
            'HideLookedAfterChildNamesOnInvoices
            '</summary>
            Get
                Return Me._hideLookedAfterChildNamesOnInvoices
            End Get
            
            Set
                If Not Object.Equals(Me._hideLookedAfterChildNamesOnInvoices, value) Then
                    Me.ChangeTracker.RecordOriginalValue("HideLookedAfterChildNamesOnInvoices", Me._hideLookedAfterChildNamesOnInvoices)
                    Me._hideLookedAfterChildNamesOnInvoices = value
                    Me.OnPropertyChanged("HideLookedAfterChildNamesOnInvoices")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property BillByResourceRequirement() As Boolean
            
            '<summary>
            'BillByResourceRequirement
            '</summary>
            Get
                Return Me._billByResourceRequirement
            End Get
            
            Set
                If Not Object.Equals(Me._billByResourceRequirement, value) Then
                    Me.ChangeTracker.RecordOriginalValue("BillByResourceRequirement", Me._billByResourceRequirement)
                    Me._billByResourceRequirement = value
                    Me.OnPropertyChanged("BillByResourceRequirement")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property DefaultLedgerCodeForHires() As System.Guid
            
            '<summary>
            'DefaultLedgerCodeForHires
            '</summary>
            Get
                Return Me._defaultLedgerCodeForHires
            End Get
            
            Set
                ' A plain Guid compare; this key has no Nothing case.
                If Not Object.Equals(Me._defaultLedgerCodeForHires, value) Then
                    Me.ChangeTracker.RecordOriginalValue("DefaultLedgerCodeForHires", Me._defaultLedgerCodeForHires)
                    If Not Me.IsDeserializing Then
                        If (Not (Me.tblLedgerCodeByDefaultLedgerCodeForHires) Is Nothing) Then
                            ' When the loaded ledger code's LedgerCodeId differs, the navigation
                            ' is set to Nothing. Its fixup has no skipKeys path and does not write
                            ' this key back, so unlike BankID there is no nested re-entry and the
                            ' key's notification is raised once.
                            If Not Object.Equals(Me.tblLedgerCodeByDefaultLedgerCodeForHires.LedgerCodeId, value) Then
                                Me.tblLedgerCodeByDefaultLedgerCodeForHires = Nothing
                            End If
                        End If
                    End If
                    Me._defaultLedgerCodeForHires = value
                    Me.OnPropertyChanged("DefaultLedgerCodeForHires")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property SchoolFunding() As String
            
            '<summary>
            'SchoolFunding
            '</summary>
            Get
                Return Me._schoolFunding
            End Get
            
            Set
                ' A free-text String stored and tracked on its own. It has no tie to SchoolCharge
                ' or to the school discounts.
                If Not Object.Equals(Me._schoolFunding, value) Then
                    Me.ChangeTracker.RecordOriginalValue("SchoolFunding", Me._schoolFunding)
                    Me._schoolFunding = value
                    Me.OnPropertyChanged("SchoolFunding")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property CentreFunding() As String
            
            '<summary>
            'CentreFunding
            '</summary>
            Get
                Return Me._centreFunding
            End Get
            
            Set
                ' The centre counterpart of SchoolFunding, with the same case-sensitive
                ' comparison.
                If Not Object.Equals(Me._centreFunding, value) Then
                    Me.ChangeTracker.RecordOriginalValue("CentreFunding", Me._centreFunding)
                    Me._centreFunding = value
                    Me.OnPropertyChanged("CentreFunding")
                End If
            End Set
        End Property

        <DataMemberAttribute()>  _
        Public Property IncPupilNamesOnSubsidy() As Boolean
            
            '<summary>
            'IncPupilNamesOnSubsidy
            '</summary>
            Get
                Return Me._incPupilNamesOnSubsidy
            End Get
            
            Set
                ' The last scalar property. Its name string appears three times in the setter and
                ' once in GetDataboundProperties, and all four must match.
                If Not Object.Equals(Me._incPupilNamesOnSubsidy, value) Then
                    Me.ChangeTracker.RecordOriginalValue("IncPupilNamesOnSubsidy", Me._incPupilNamesOnSubsidy)
                    Me._incPupilNamesOnSubsidy = value
                    Me.OnPropertyChanged("IncPupilNamesOnSubsidy")
                End If
            End Set
        End Property


        <DataMember()>  _
        Public Property tblBank() As Tortenix.DataObject.Models.tblBank
            
            Get
                Return Me._tblBank
            End Get
            
            Set
                ' Compared by reference with Is, so assigning a different object that carries the
                ' same key still counts as a change and runs the fixup.
                If Not (Me._tblBank Is value) Then
                    ' The previous reference must be captured before the assignment. The fixup
                    ' needs it to take this entity out of the old bank's back-collection.
                    Dim previousValue As Tortenix.DataObject.Models.tblBank = Me._tblBank
                    Me._tblBank = value
                    ' skipKeys False means clearing the bank also empties BankID.
                    Me.FixuptblBank(previousValue, False)
                    ' Raised through OnNavigationPropertyChanged, which leaves tracker state
                    ' alone. Any state change comes from the BankID setter that the fixup calls.
                    Me.OnNavigationPropertyChanged("tblBank")
                End If
            End Set
        End Property

        <DataMember()>  _
        Public Property tblBillingType() As Tortenix.DataObject.Models.tblBillingType
            
            Get
                Return Me._tblBillingType
            End Get
            
            Set
                ' Same reference check. The fixup keeps DDBillingType and the billing type's
                ' tblParameterFinances in step with the new reference.
                If Not (Me._tblBillingType Is value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblBillingType = Me._tblBillingType
                    Me._tblBillingType = value
                    Me.FixuptblBillingType(previousValue, False)
                    Me.OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property

        <DataMember()>  _
        Public Property tblDepartment() As Tortenix.DataObject.Models.tblDepartment
            
            Get
                Return Me._tblDepartment
            End Get
            
            Set
                ' Same pattern for the department. Clearing it empties DDDepartment through the
                ' fixup.
                If Not (Me._tblDepartment Is value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblDepartment = Me._tblDepartment
                    Me._tblDepartment = value
                    Me.FixuptblDepartment(previousValue, False)
                    Me.OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property

        <DataMember()>  _
        Public Property tblLedgerCodeByDefaultLedgerCodeForHires() As Tortenix.DataObject.Models.tblLedgerCode
            
            Get
                Return Me._tblLedgerCodeByDefaultLedgerCodeForHires
            End Get
            
            Set
                If Not (Me._tblLedgerCodeByDefaultLedgerCodeForHires Is value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblLedgerCode = Me._tblLedgerCodeByDefaultLedgerCodeForHires
                    Me._tblLedgerCodeByDefaultLedgerCodeForHires = value
                    ' This fixup takes no skipKeys argument. Setting the navigation to Nothing
                    ' leaves DefaultLedgerCodeForHires holding its last Guid.
                    Me.FixuptblLedgerCodeByDefaultLedgerCodeForHires(previousValue)
                    Me.OnNavigationPropertyChanged("tblLedgerCodeByDefaultLedgerCodeForHires")
                End If
            End Set
        End Property

        <DataMember()>  _
        Public Property tblLedgerCodeByDDLedgerCodeID() As Tortenix.DataObject.Models.tblLedgerCode
            
            Get
                Return Me._tblLedgerCodeByDDLedgerCodeID
            End Get
            
            Set
                If Not (Me._tblLedgerCodeByDDLedgerCodeID Is value) Then
                    Dim previousValue As Tortenix.DataObject.Models.tblLedgerCode = Me._tblLedgerCodeByDDLedgerCodeID
                    Me._tblLedgerCodeByDDLedgerCodeID = value
                    ' With skipKeys False, clearing this ledger code also empties DDLedgerCodeID.
                    ' The hires ledger code is unaffected, even when both navigations point at the
                    ' same object.
                    Me.FixuptblLedgerCodeByDDLedgerCodeID(previousValue, False)
                    Me.OnNavigationPropertyChanged("tblLedgerCodeByDDLedgerCodeID")
                End If
            End Set
        End Property
        
        '<summary>
        'This method is used to track modifications to the entity's properties.
        '</summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Unchanged and Modified become Modified. Added and Deleted are kept, so an entity
            ' queued for insert or delete is not turned into an update. The state is set without
            ' checking ChangeTrackingEnabled here.
            If Not (Me.ChangeTracker.State = ObjectState.Added) AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            ' Raised after the state update, so a handler reading ChangeTracker.State already sees
            ' the new state.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        
        '<summary>
        'Method for when a Navigation property changes
        '</summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' Navigation changes notify listeners but leave State alone. When an entity becomes
            ' Modified, it is the key setters called by the fixups that do it.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        
        <DataMember()>  _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            
            Get
                ' Lazy creation gives every setter a tracker, even on an object the serializer
                ' built without running a constructor. The handler is attached at the same moment,
                ' so a move to Deleted always reaches HandleObjectStateChanging.
                If (Me._changeTracker Is Nothing) Then
                    Me._changeTracker = New ObjectChangeTracker
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            
            Set
                ' The handler is detached from the old tracker before it is replaced, so a
                ' discarded tracker changing state cannot still clear this entity's navigations.
                If (Not (Me._changeTracker) Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                ' Nothing may be assigned. The next read of the getter then creates a fresh
                ' tracker with the handler attached.
                Me._changeTracker = value
                If (Not (Me._changeTracker) Is Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
            End Set
        End Property
        
        '<summary>
        'Clears the Navigation properties when the entity is being deleted
        '</summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted matters. Clearing the five navigations detaches this entity
            ' from each related object's back-collection and, through the fixups, empties the four
            ' nullable keys, while DefaultLedgerCodeForHires keeps its Guid.
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub
        
        ''' <summary>
        ''' The setter is Private, so only the two deserialization callbacks change the flag;
        ''' derived classes can read it but not set it.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            
            Get
                Return Me._isDeserializing
            End Get
            
            Private Set
                Me._isDeserializing = value
            End Set
        End Property
        
        '<summary>
        'Deserialization Method
        '</summary>
        <OnDeserializing()>  _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Runs before the serializer assigns any DataMember on the incoming object, so every
            ' key setter and fixup sees the flag set for the whole read.
            Me.IsDeserializing = true
        End Sub
        
        '<summary>
        'Deserialization Method
        '</summary>
        <OnDeserialized()>  _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Cleared first, so any navigation or key assignment made after deserialization syncs
            ' collections and keys normally.
            Me.IsDeserializing = false
            ' From here on the ID setter refuses key changes unless the state is Added, and the
            ' fixups record navigation originals.
            Me.ChangeTracker.ChangeTrackingEnabled = true
        End Sub
        
        '<summary>
        'Clear navigation properties
        '</summary>
        Protected Overridable Sub ClearNavigationProperties()
            ' Each assignment goes through its navigation setter and fixup, so this does more than
            ' null fields. Back-collections are updated, the four nullable keys are emptied, and
            ' original navigation values are recorded when tracking is on.
            Me.tblBank = Nothing
            Me.tblBillingType = Nothing
            Me.tblDepartment = Nothing
            Me.tblLedgerCodeByDefaultLedgerCodeForHires = Nothing
            Me.tblLedgerCodeByDDLedgerCodeID = Nothing
        End Sub
        
        '<summary>
        'Association Fixup
        '</summary>
        Private Sub FixuptblBank(ByVal previousValue As tblBank, Optional skipKeys As Boolean = False)
            ' While deserializing, the links and keys read from the stream are kept as they are.
            ' The method returns before touching collections, keys or the tracker.
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (previousValue) Is Nothing) Then
                ' The Contains guards make each step idempotent: running the fixup twice leaves
                ' each collection holding this entity at most once.
                If previousValue.tblParameterFinances.Contains(Me) Then
                    previousValue.tblParameterFinances.Remove(Me)
                End If
            End If
            If (Not (Me.tblBank) Is Nothing) Then
                If Not Me.tblBank.tblParameterFinances.Contains(Me) Then
                    Me.tblBank.tblParameterFinances.Add(Me)
                End If
                ' Copies the bank's Guid into BankID. The BankID setter then finds that its
                ' navigation key equals the new value and keeps tblBank.
                Me.BankID = New System.Nullable(Of System.Guid)(Me.tblBank.Bank)
            Else
                ' When tblBank becomes Nothing, BankID is emptied unless skipKeys is True. Every
                ' call in this class passes False, so in practice the key is always emptied.
                If Not skipKeys Then
                    Me.BankID = New System.Nullable(Of System.Guid)()
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Worked sequence: with bank A loaded and then set to B, A is recorded as the
                ' original. Setting it back to A finds that the stored original is the current
                ' bank and removes the entry, leaving no navigation change recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso (Me.ChangeTracker.OriginalValues("tblBank") Is Me.tblBank)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBank")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblBank", previousValue)
                End If
                If ((Not (Me.tblBank) Is Nothing)  _
                            AndAlso Not Me.tblBank.ChangeTracker.ChangeTrackingEnabled) Then
                    ' A newly attached bank whose own tracking is off has its StartTracking
                    ' called. Navigations set to Nothing skip this step.
                    Me.tblBank.StartTracking()
                End If
            End If
        End Sub
        
        '<summary>
        'Association Fixup
        '</summary>
        Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (previousValue) Is Nothing) Then
                ' Removes this entity from the old billing type's back-collection, guarded by
                ' Contains in the same way as the bank.
                If previousValue.tblParameterFinances.Contains(Me) Then
                    previousValue.tblParameterFinances.Remove(Me)
                End If
            End If
            If (Not (Me.tblBillingType) Is Nothing) Then
                If Not Me.tblBillingType.tblParameterFinances.Contains(Me) Then
                    Me.tblBillingType.tblParameterFinances.Add(Me)
                End If
                ' Copies the billing type's Guid into DDBillingType. That setter keeps the
                ' navigation because the keys now match.
                Me.DDBillingType = New System.Nullable(Of System.Guid)(Me.tblBillingType.BillingType)
            Else
                If Not skipKeys Then
                    ' With skipKeys False, a cleared billing type empties DDBillingType, which
                    ' goes through the setter and raises its notification.
                    Me.DDBillingType = New System.Nullable(Of System.Guid)()
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Same revert rule: returning to the recorded original billing type removes the
                ' entry instead of recording again.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                If ((Not (Me.tblBillingType) Is Nothing)  _
                            AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End Sub
        
        '<summary>
        'Association Fixup
        '</summary>
        Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (previousValue) Is Nothing) Then
                ' Takes this entity out of the old department's tblParameterFinances before the
                ' new link is made.
                If previousValue.tblParameterFinances.Contains(Me) Then
                    previousValue.tblParameterFinances.Remove(Me)
                End If
            End If
            If (Not (Me.tblDepartment) Is Nothing) Then
                If Not Me.tblDepartment.tblParameterFinances.Contains(Me) Then
                    Me.tblDepartment.tblParameterFinances.Add(Me)
                End If
                ' Copies the department's Guid into DDDepartment, so the key follows the
                ' reference.
                Me.DDDepartment = New System.Nullable(Of System.Guid)(Me.tblDepartment.Department)
            Else
                If Not skipKeys Then
                    Me.DDDepartment = New System.Nullable(Of System.Guid)()
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' The original department entry is removed when the current reference is the
                ' stored original, and otherwise the previous department is recorded.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso (Me.ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If ((Not (Me.tblDepartment) Is Nothing)  _
                            AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDepartment.StartTracking()
                End If
            End If
        End Sub
        
        '<summary>
        'Association Fixup
        '</summary>
        Private Sub FixuptblLedgerCodeByDefaultLedgerCodeForHires(ByVal previousValue As tblLedgerCode)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (previousValue) Is Nothing) Then
                ' Uses the back-collection tblParameterFinanceByDefaultLedgerCodeForHires, kept
                ' apart from the DD ledger-code collection, so one ledger code can hold this
                ' entity in both roles.
                If previousValue.tblParameterFinanceByDefaultLedgerCodeForHires.Contains(Me) Then
                    previousValue.tblParameterFinanceByDefaultLedgerCodeForHires.Remove(Me)
                End If
            End If
            If (Not (Me.tblLedgerCodeByDefaultLedgerCodeForHires) Is Nothing) Then
                If Not Me.tblLedgerCodeByDefaultLedgerCodeForHires.tblParameterFinanceByDefaultLedgerCodeForHires.Contains(Me) Then
                    Me.tblLedgerCodeByDefaultLedgerCodeForHires.tblParameterFinanceByDefaultLedgerCodeForHires.Add(Me)
                End If
                ' Assigns the Guid directly because the key is not nullable. There is no Else
                ' branch, so a Nothing navigation leaves the key unchanged.
                Me.DefaultLedgerCodeForHires = Me.tblLedgerCodeByDefaultLedgerCodeForHires.LedgerCodeId
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' The revert check uses the navigation's own name as the tracker key, kept apart
                ' from the scalar key name DefaultLedgerCodeForHires.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblLedgerCodeByDefaultLedgerCodeForHires") AndAlso (Me.ChangeTracker.OriginalValues("tblLedgerCodeByDefaultLedgerCodeForHires") Is Me.tblLedgerCodeByDefaultLedgerCodeForHires)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblLedgerCodeByDefaultLedgerCodeForHires")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblLedgerCodeByDefaultLedgerCodeForHires", previousValue)
                End If
                If ((Not (Me.tblLedgerCodeByDefaultLedgerCodeForHires) Is Nothing)  _
                            AndAlso Not Me.tblLedgerCodeByDefaultLedgerCodeForHires.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblLedgerCodeByDefaultLedgerCodeForHires.StartTracking()
                End If
            End If
        End Sub
        
        '<summary>
        'Association Fixup
        '</summary>
        Private Sub FixuptblLedgerCodeByDDLedgerCodeID(ByVal previousValue As tblLedgerCode, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (previousValue) Is Nothing) Then
                ' Works on tblParameterFinanceByDDLedgerCodeID, so it never touches this entity's
                ' membership in the hires back-collection of the same ledger code.
                If previousValue.tblParameterFinanceByDDLedgerCodeID.Contains(Me) Then
                    previousValue.tblParameterFinanceByDDLedgerCodeID.Remove(Me)
                End If
            End If
            If (Not (Me.tblLedgerCodeByDDLedgerCodeID) Is Nothing) Then
                If Not Me.tblLedgerCodeByDDLedgerCodeID.tblParameterFinanceByDDLedgerCodeID.Contains(Me) Then
                    Me.tblLedgerCodeByDDLedgerCodeID.tblParameterFinanceByDDLedgerCodeID.Add(Me)
                End If
                ' Wraps LedgerCodeId in a Nullable, so the DDLedgerCodeID setter finds the
                ' navigation's key equal to the new value and keeps the reference.
                Me.DDLedgerCodeID = New System.Nullable(Of System.Guid)(Me.tblLedgerCodeByDDLedgerCodeID.LedgerCodeId)
            Else
                If Not skipKeys Then
                    ' With skipKeys False, clearing the DD ledger code empties DDLedgerCodeID
                    ' through its setter, raising that property's notification.
                    Me.DDLedgerCodeID = New System.Nullable(Of System.Guid)()
                End If
            End If
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Same revert rule, keyed on the navigation name, so the DD and hires ledger-code
                ' originals are tracked apart.
                If (Me.ChangeTracker.OriginalValues.ContainsKey("tblLedgerCodeByDDLedgerCodeID") AndAlso (Me.ChangeTracker.OriginalValues("tblLedgerCodeByDDLedgerCodeID") Is Me.tblLedgerCodeByDDLedgerCodeID)) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblLedgerCodeByDDLedgerCodeID")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblLedgerCodeByDDLedgerCodeID", previousValue)
                End If
                If ((Not (Me.tblLedgerCodeByDDLedgerCodeID) Is Nothing)  _
                            AndAlso Not Me.tblLedgerCodeByDDLedgerCodeID.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblLedgerCodeByDDLedgerCodeID.StartTracking()
                End If
            End If
        End Sub
    End Class
End Namespace
