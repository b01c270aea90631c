' Holds one debtor record as a change-tracked data-contract entity: scalar account, direct-debit
' and GA fields, four links to tblContact and twenty-six child collections. Every non-key scalar
' setter passes the old value to ChangeTracker.RecordOriginalValue and then calls
' OnPropertyChanged, which moves the tracker to Modified. Navigation setters and collection events
' run Fixup methods that keep the other end's back-reference, the foreign-key fields and the
' tracker's original values in step. Deserialization raises IsDeserializing so that fixups stand
' aside while members are filled, and tracking is switched on once the graph is complete. The
' IRecordCard and IObjectWithChangeTracker members give generic callers the key, the databound
' names, the parent types, and add and remove dispatched by type.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports Tortenix.Manager.Interfaces
Imports Tortenix.DataObject.Models

Namespace Models
''' <summary>
''' KnownType entries list the concrete types the serializer should accept in this graph:
''' tblContact, plus the element type of each of the 26 child collections. IsReference on the
''' DataContract writes each shared object once and refers to it elsewhere by reference. The
''' debtor-contact pair needs this, because the contact's tblDebtorByDebtor points back at this
''' debtor and forms a cycle that plain contract serialization cannot write.
''' </summary>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblDebtorRemission))>
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblDLCreditSubmission))>
<KnownType(GetType(tblDLInvoice))>
<KnownType(GetType(tblEventDelegate))>
<KnownType(GetType(tblExternalBadDebt))>
<KnownType(GetType(tblGroupMemberBillingPeriod))>
<KnownType(GetType(tblGroupWaitingList))>
<KnownType(GetType(tblInternalBilling))>
<KnownType(GetType(tblJournalLine))>
<KnownType(GetType(tblOnlineTuition))>
<KnownType(GetType(tblPayslipLine))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilBillingPeriod))>
<KnownType(GetType(tblPupilTuition))>
<KnownType(GetType(tblPupilTuitionCredit))>
<KnownType(GetType(tblPupilWaitingList))>
<KnownType(GetType(tblResourceApplication))>
<KnownType(GetType(tblResourceHireLoan))>
<KnownType(GetType(tblReturnedReceipt))>
<KnownType(GetType(tblSponsor))>
<KnownType(GetType(tblSubscriptionApplication))>
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))>
<KnownType(GetType(tblSummon))>
<KnownType(GetType(tblDLCredit))>
<KnownType(GetType(tblDebtorBillingAdjustment))>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblDebtor
    Implements INotifyPropertyChanged
    Implements IObjectWithChangeTracker
    Implements IRecordCard

    ''' <summary>
    ''' Primary key, and also the ContactID of tblContactByDebtor. EntityKey and RecordCardID read
    ''' it. The Debtor setter refuses changes once the object is tracked outside the Added state.
    ''' </summary>
    Private _debtor As Guid
    Private _accountNo As String
    Private _debtorStatus As String
    Private _debtAllowance As Boolean
    ''' <summary>
    ''' The nullable dates hold Nothing until set. The constructor assigns Nothing to
    ''' DebtAllowanceDate, GAApplicationDate and DDStartDate. ChasePayment is never assigned there
    ''' and keeps the field default.
    ''' </summary>
    Private _debtAllowanceDate As Nullable(Of Date)
    Private _debtAllowanceNotes As String
    Private _requiresFinanceSync As Boolean
    ''' <summary>
    ''' Byte, so the range is 0 to 255. The constructor does not assign it, so a new debtor starts
    ''' at 0.
    ''' </summary>
    Private _classification As Byte
    Private _dDEnabled As Boolean
    Private _dDSortCode As String
    Private _dDAccountNo As String
    Private _dDAccountName As String
    Private _dDAmount As Decimal
    Private _dDRef As String
    Private _gAInitials As String
    Private _gATitle As String
    Private _gALastName As String
    Private _gAFirstName As String
    Private _gAAddressLine1 As String
    Private _gAAddressLine2 As String
    Private _gATown As String
    Private _gAPostcode As String
    Private _gAStatus As String
    Private _gAApplicationDate As Nullable(Of Date)
    Private _dDStartDate As Nullable(Of Date)
    ''' <summary>
    ''' Integer month count, 0 for a new debtor. No range check is made anywhere in this class, so
    ''' negative counts are stored as given.
    ''' </summary>
    Private _dDNoOfMonths As Integer
    Private _dDFinalPayment As Decimal
    Private _useReminderLetter As Boolean
    Private _chasePayment As Nullable(Of Date)
    ''' <summary>
    ''' Optional foreign keys to tblContact, each paired with a navigation field below. The setter
    ''' and fixup of each pair keep the Guid equal to the linked contact's ContactID, or Nothing
    ''' when no contact is linked.
    ''' </summary>
    Private _primaryContactID As Nullable(Of Guid)
    Private _secondaryContactID As Nullable(Of Guid)
    Private _thirdContactID As Nullable(Of Guid)
    Private _archive As Boolean
    ''' <summary>
    ''' Identifying link: this contact's ContactID is the debtor key itself. That is why its setter
    ''' guards against key changes and its fixup copies ContactID into Debtor.
    ''' </summary>
    Private _tblContactByDebtor As tblContact
    Private _tblContactByPrimaryContactID As tblContact
    Private _tblContactBySecondaryContactID As tblContact
    Private _tblContactByThirdContactID As tblContact
    ''' <summary>
    ''' Every child collection field starts as Nothing. It is created on the first read of its
    ''' property, which also hooks that collection's Fixup handler.
    ''' </summary>
    Private _tblDebtorRemissions As TrackableCollection(Of tblDebtorRemission)
    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
    Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)
    Private _tblDLInvoices As TrackableCollection(Of tblDLInvoice)
    Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)
    Private _tblExternalBadDebts As TrackableCollection(Of tblExternalBadDebt)
    Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
    Private _tblGroupWaitingLists As TrackableCollection(Of tblGroupWaitingList)
    Private _tblInternalBillings As TrackableCollection(Of tblInternalBilling)
    Private _tblJournalLines As TrackableCollection(Of tblJournalLine)
    Private _tblOnlineTuitions As TrackableCollection(Of tblOnlineTuition)
    Private _tblPayslipLines As TrackableCollection(Of tblPayslipLine)
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)
    Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
    Private _tblPupilTuitions As TrackableCollection(Of tblPupilTuition)
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
    Private _tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
    Private _tblReturnedReceipts As TrackableCollection(Of tblReturnedReceipt)
    Private _tblSponsors As TrackableCollection(Of tblSponsor)
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
    Private _tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
    Private _tblSummons As TrackableCollection(Of tblSummon)
    Private _tblDLCredits As TrackableCollection(Of tblDLCredit)
    Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
    ''' <summary>
    ''' NonSerialized only affects the runtime formatter path enabled by Serializable. Under
    ''' DataContract the tracker still travels through the ChangeTracker DataMember. Whenever the
    ''' field is empty, the ChangeTracker getter creates a fresh tracker on first use.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. Fixups and foreign-key
    ''' setters read it. Because the serializer skips the constructor, the field simply starts at
    ''' False.
    ''' </summary>
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Builds a new debtor with empty strings, zero amounts and 'N' status codes, and creates its
    ''' own tblContact as the identifying principal. Each assignment goes through the public setter.
    ''' Assignments equal to the field default, such as False, 0 or Nothing, are no-ops; the others,
    ''' such as "" over Nothing, call RecordOriginalValue and OnPropertyChanged. That can move the
    ''' tracker to Modified unless it is already Added or Deleted. Deserialized and cloned debtors
    ''' never run this code.
    ''' </summary>
    Sub New()
        ' Assigned before any contact exists, so the Debtor setter's contact check has nothing to
        ' clear. Its key guard passes only if the fresh tracker is not enabled or its state is
        ' Added.
        Debtor = Guid.NewGuid()
        AccountNo = ""
        DebtorStatus = "N"
        DebtAllowance = False
        DebtAllowanceDate = Nothing
        DebtAllowanceNotes = ""
        RequiresFinanceSync = True
        DDEnabled = False
        DDSortCode = ""
        DDAccountNo = ""
        DDAccountName = ""
        DDAmount = 0
        DDRef = ""
        DDStartDate = Nothing
        DDNoOfMonths = 0
        DDFinalPayment = 0
        ' Assigning through the navigation setter runs FixuptblContactByDebtor. The fixup points
        ' the contact's tblDebtorByDebtor at this debtor and copies the contact's ContactID into
        ' Debtor, so the Guid from the first line is replaced by whatever ContactID the new
        ' contact carries.
        tblContactByDebtor = New tblContact
        ' Writes the current key back into the contact, so after this line Debtor and ContactID
        ' hold the same Guid.
        tblContactByDebtor.ContactID = Me.Debtor
        ' Delete reads this category: a Pupil contact is marked deleted together with its debtor,
        ' so a debtor built here takes its contact with it on deletion.
        tblContactByDebtor.ContactCategory = Models.tblContact.eContactCategory.Pupil
        GATitle = ""
        GAFirstName = ""
        GALastName = ""
        GAInitials = ""
        GAAddressLine1 = ""
        GAAddressLine2 = ""
        GAApplicationDate = Nothing
        GAPostcode = ""
        ' GAStatus starts with the same 'N' code as DebtorStatus. Both are plain strings compared
        ' case-sensitively by their setters, so 'n' would count as a different value.
        GAStatus = "N"
        GATown = ""
        ' UseReminderLetter and RequiresFinanceSync start True. ChasePayment, Classification,
        ' Archive and the three optional contact keys are not assigned and keep their field
        ' defaults: Nothing, 0, False and Nothing.
        UseReminderLetter = True
    End Sub

    ''' <summary>
    ''' Label for record cards. For an individual it joins the contact's title, first and last name
    ''' with single spaces; otherwise it returns ContactName, and with no linked contact it returns
    ''' an empty string. For Title 'Mr', FirstName 'A' and LastName 'B' the result is 'Mr A B'. An
    ''' empty Title gives ' A B' with a leading space, because the parts are joined without
    ''' trimming.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            If Me.tblContactByDebtor Is Nothing Then
                Return ""
            Else
                If Me.tblContactByDebtor.Individual Then
                    Return Me.tblContactByDebtor.Title & " " & Me.tblContactByDebtor.FirstName & " " & Me.tblContactByDebtor.LastName
                End If
                Return Me.tblContactByDebtor.ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same Guid as EntityKey, read through the Debtor property rather than the field.
    ''' </summary>
    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Me.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Column name of the key. GetRecordKey returns the same text.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Debtor"
        End Get
    End Property

    ''' <summary>
    ''' Gets Debtor Balance
    ''' </summary>
    ''' <value>Contains Debtor Balance</value>
    ''' <returns>Returns Debtor Balance</returns>
    Public Property Balance As Decimal

    ''' <summary>
    ''' Archive accessors for IRecordCard. SetArchive goes through the Archive setter, so a real
    ''' change is recorded and can mark the tracker Modified, while setting the current value does
    ''' nothing.
    ''' </summary>
    Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    ''' <summary>
    ''' Marks the debtor deleted, and also its contact when that contact's category is Pupil.
    ''' tblContactByDebtor must be set: Nothing raises NullReferenceException before anything is
    ''' marked. The contact is marked first, while the link still exists. Once this object's tracker
    ''' reports a move to Deleted, HandleObjectStateChanging clears every navigation property, this
    ''' link included.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        If Me.tblContactByDebtor.ContactCategory = Models.tblContact.eContactCategory.Pupil Then
            Me.tblContactByDebtor.MarkAsDeleted()
            Me.MarkAsDeleted()
        Else
            Me.MarkAsDeleted()
        End If
    End Sub

    ''' <summary>
    ''' Key for IObjectWithChangeTracker, read straight from the backing field of Debtor.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me._debtor
    End Function

    ''' <summary>
    ''' Key column name for change-tracking callers. It matches RecordCardIDColumnName and the name
    ''' of the Debtor property.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Debtor"
    End Function

    ''' <summary>
    ''' Builds a new list on each call, naming the 32 scalar properties meant for data binding in
    ''' field declaration order. The key Debtor, the unmapped Balance and all navigation properties
    ''' are left out. A new scalar property needs an entry here as well as a field, a DataMember
    ''' property and, if it needs a starting value, a line in the constructor.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim DataboundProperties As New List(Of String)

        DataboundProperties.Add("AccountNo")
        DataboundProperties.Add("DebtorStatus")
        DataboundProperties.Add("DebtAllowance")
        DataboundProperties.Add("DebtAllowanceDate")
        DataboundProperties.Add("DebtAllowanceNotes")
        DataboundProperties.Add("RequiresFinanceSync")
        DataboundProperties.Add("Classification")
        DataboundProperties.Add("DDEnabled")
        DataboundProperties.Add("DDSortCode")
        DataboundProperties.Add("DDAccountNo")
        DataboundProperties.Add("DDAccountName")
        DataboundProperties.Add("DDAmount")
        DataboundProperties.Add("DDRef")
        DataboundProperties.Add("GAInitials")
        DataboundProperties.Add("GATitle")
        DataboundProperties.Add("GALastName")
        DataboundProperties.Add("GAFirstName")
        DataboundProperties.Add("GAAddressLine1")
        DataboundProperties.Add("GAAddressLine2")
        DataboundProperties.Add("GATown")
        DataboundProperties.Add("GAPostcode")
        DataboundProperties.Add("GAStatus")
        DataboundProperties.Add("GAApplicationDate")
        DataboundProperties.Add("DDStartDate")
        DataboundProperties.Add("DDNoOfMonths")
        DataboundProperties.Add("DDFinalPayment")
        DataboundProperties.Add("UseReminderLetter")
        DataboundProperties.Add("ChasePayment")
        DataboundProperties.Add("PrimaryContactID")
        DataboundProperties.Add("SecondaryContactID")
        DataboundProperties.Add("ThirdContactID")
        DataboundProperties.Add("Archive")

        Return DataboundProperties
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the type of entity it points at. The match ignores case
    ''' because the name is lowered first: 'PrimaryContactID' becomes 'primarycontactid' and yields
    ''' tblContact. Debtor is listed because the key doubles as the foreign key to the identifying
    ''' contact. Any other name, a collection name included, yields Nothing, and a Nothing argument
    ''' raises NullReferenceException at ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower
            Case "debtor" : Return GetType(tblContact)
            Case "primarycontactid" : Return GetType(tblContact)
            Case "secondarycontactid" : Return GetType(tblContact)
            Case "thirdcontactid" : Return GetType(tblContact)

            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns the name of the property on tblContact that points back at this debtor.
    ''' FixuptblContactByDebtor reads and writes that same property.
    ''' </summary>
    Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDebtorByDebtor"
    End Function

    ''' <summary>
    ''' Routes a child entity to the collection for its exact runtime type and reports whether one
    ''' matched. Select Case compares Type objects for equality, so a subclass of a listed type
    ''' falls through to False. Each Add goes through the property getter, which creates the
    ''' collection and hooks its fixup if needed. Any CollectionChanged the Add raises then runs the
    ''' matching Fixup handler, which sets the child's tblDebtor.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblDebtorRemission)
                ' Entity is typed as the interface, so the call relies on an implicit narrowing
                ' conversion to tblDebtorRemission. The case above has already matched that exact
                ' type.
                Me.tblDebtorRemissions.Add(Entity)
                Return True
            Case GetType(tblDiaryPupil)
                Me.tblDiaryPupils.Add(Entity)
                Return True
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Add(Entity)
                Return True
            Case GetType(tblDLInvoice)
                Me.tblDLInvoices.Add(Entity)
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Add(Entity)
                Return True
            Case GetType(tblExternalBadDebt)
                Me.tblExternalBadDebts.Add(Entity)
                Return True
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriods.Add(Entity)
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Add(Entity)
                Return True
            Case GetType(tblInternalBilling)
                Me.tblInternalBillings.Add(Entity)
                Return True
            Case GetType(tblJournalLine)
                Me.tblJournalLines.Add(Entity)
                Return True
            Case GetType(tblOnlineTuition)
                Me.tblOnlineTuitions.Add(Entity)
                Return True
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Add(Entity)
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(Entity)
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriods.Add(Entity)
                Return True
            Case GetType(tblPupilTuition)
                Me.tblPupilTuitions.Add(Entity)
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Add(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Add(Entity)
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(Entity)
                Return True
            Case GetType(tblResourceHireLoan)
                Me.tblResourceHireLoans.Add(Entity)
                Return True
            Case GetType(tblReturnedReceipt)
                Me.tblReturnedReceipts.Add(Entity)
                Return True
            Case GetType(tblSponsor)
                Me.tblSponsors.Add(Entity)
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Add(Entity)
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriods.Add(Entity)
                Return True
            Case GetType(tblSummon)
                Me.tblSummons.Add(Entity)
                Return True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Add(Entity)
                Return True
            Case GetType(tblDebtorBillingAdjustment)
                Me.tblDebtorBillingAdjustments.Add(Entity)
                Return True
            ' Unlisted types, tblContact among them, leave every collection untouched and return
            ' False.
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Mirror of AddEntityToCollection with the same exact-type dispatch. True means only that the
    ''' type matched. The Boolean returned by Remove is discarded, so an entity that was never in
    ''' the collection still returns True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblDebtorRemission)
                Me.tblDebtorRemissions.Remove(Entity)
                Return True
            Case GetType(tblDiaryPupil)
                Me.tblDiaryPupils.Remove(Entity)
                Return True
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Remove(Entity)
                Return True
            Case GetType(tblDLInvoice)
                Me.tblDLInvoices.Remove(Entity)
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Remove(Entity)
                Return True
            Case GetType(tblExternalBadDebt)
                Me.tblExternalBadDebts.Remove(Entity)
                Return True
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriods.Remove(Entity)
                Return True
            Case GetType(tblGroupWaitingList)
                Me.tblGroupWaitingLists.Remove(Entity)
                Return True
            Case GetType(tblInternalBilling)
                Me.tblInternalBillings.Remove(Entity)
                Return True
            Case GetType(tblJournalLine)
                Me.tblJournalLines.Remove(Entity)
                Return True
            Case GetType(tblOnlineTuition)
                Me.tblOnlineTuitions.Remove(Entity)
                Return True
            Case GetType(tblPayslipLine)
                Me.tblPayslipLines.Remove(Entity)
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(Entity)
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriods.Remove(Entity)
                Return True
            Case GetType(tblPupilTuition)
                Me.tblPupilTuitions.Remove(Entity)
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Remove(Entity)
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Remove(Entity)
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(Entity)
                Return True
            Case GetType(tblResourceHireLoan)
                Me.tblResourceHireLoans.Remove(Entity)
                Return True
            Case GetType(tblReturnedReceipt)
                Me.tblReturnedReceipts.Remove(Entity)
                Return True
            Case GetType(tblSponsor)
                Me.tblSponsors.Remove(Entity)
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Remove(Entity)
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriods.Remove(Entity)
                Return True
            Case GetType(tblSummon)
                Me.tblSummons.Remove(Entity)
                Return True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Remove(Entity)
                Return True
            Case GetType(tblDebtorBillingAdjustment)
                Me.tblDebtorBillingAdjustments.Remove(Entity)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Makes a deep copy by a DataContractSerializer round trip through memory. Everything
    ''' reachable through DataMember properties is copied, so the clone gets its own copies of the
    ''' contacts, every child and their links back to it. Balance has no DataMember and comes back
    ''' as 0. The constructor is not run for the copy, and OnDeserializedMethod leaves the copy with
    ''' change tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim Serializer As New DataContractSerializer(GetType(tblDebtor))

        Using MemoryStream As New System.IO.MemoryStream
            Serializer.WriteObject(MemoryStream, Me)
            ' The stream must be rewound after writing; otherwise ReadObject would start at the
            ' end and find no data.
            MemoryStream.Position = 0
            ' ReadObject returns Object. The cast matches the type the serializer was built for.
            Return CType(Serializer.ReadObject(MemoryStream), tblDebtor)
        End Using
    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' Key property. Assigning the current value does nothing. A different value throws
    ''' InvalidOperationException while tracking is enabled and the state is anything but Added, so
    ''' a loaded, tracked debtor in Unchanged state cannot be re-keyed. Unlike the other scalars, no
    ''' original value is recorded for the key.
    ''' </summary>
    <DataMember()>
    Public Property Debtor() As Guid
        Get
            Return _debtor
        End Get
        Set(ByVal value As Guid)
            If Not Equals(_debtor, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Debtor' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' Outside deserialization, a key that no longer matches the linked contact's
                ' ContactID drops the link. Setting tblContactByDebtor to Nothing runs its fixup,
                ' which clears that contact's tblDebtorByDebtor if it still pointed here. Unlike
                ' the optional keys, that fixup never writes the key back.
                If Not IsDeserializing Then
                    If tblContactByDebtor IsNot Nothing AndAlso Not Equals(tblContactByDebtor.ContactID, value) Then
                        tblContactByDebtor = Nothing
                    End If
                End If
                ' Written only after the link check. OnPropertyChanged then raises PropertyChanged
                ' and may move the tracker to Modified.
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every scalar from here to Archive follows one pattern. Object.Equals compares the old and
    ''' new values, so assigning an equal value records nothing and leaves the state alone.
    ''' Otherwise the old value goes to RecordOriginalValue under the property name, the field is
    ''' set and OnPropertyChanged fires. The strings passed are the property names, the same text
    ''' that GetDataboundProperties lists.
    ''' </summary>
    <DataMember()>
    Public Property AccountNo() As String
        Get
            Return _accountNo
        End Get
        Set(ByVal value As String)
            ' String comparison is ordinal and case-sensitive, and Nothing differs from an empty
            ' string. Changing Nothing to '' therefore counts as a change, while '' to '' does
            ' not.
            If Not Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status code string, 'N' for a new debtor. Any string is accepted; nothing checks it against
    ''' a fixed set.
    ''' </summary>
    <DataMember()>
    Public Property DebtorStatus() As String
        Get
            Return _debtorStatus
        End Get
        Set(ByVal value As String)
            If Not Equals(_debtorStatus, value) Then
                ChangeTracker.RecordOriginalValue("DebtorStatus", _debtorStatus)
                _debtorStatus = value
                OnPropertyChanged("DebtorStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flag that goes with DebtAllowanceDate and DebtAllowanceNotes. The three are set
    ''' independently, and nothing in this class keeps them consistent with each other.
    ''' </summary>
    <DataMember()>
    Public Property DebtAllowance() As Boolean
        Get
            Return _debtAllowance
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_debtAllowance, value) Then
                ChangeTracker.RecordOriginalValue("DebtAllowance", _debtAllowance)
                _debtAllowance = value
                OnPropertyChanged("DebtAllowance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty nullable dates box to Nothing, so Equals treats Nothing to Nothing as unchanged and
    ''' Nothing to a date as a change. Two dates with equal ticks but a different Kind compare
    ''' equal, because DateTime equality looks at ticks only.
    ''' </summary>
    <DataMember()>
    Public Property DebtAllowanceDate() As Nullable(Of Date)
        Get
            Return _debtAllowanceDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Equals(_debtAllowanceDate, value) Then
                ChangeTracker.RecordOriginalValue("DebtAllowanceDate", _debtAllowanceDate)
                _debtAllowanceDate = value
                OnPropertyChanged("DebtAllowanceDate")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DebtAllowanceNotes() As String
        Get
            Return _debtAllowanceNotes
        End Get
        Set(ByVal value As String)
            If Not Equals(_debtAllowanceNotes, value) Then
                ChangeTracker.RecordOriginalValue("DebtAllowanceNotes", _debtAllowanceNotes)
                _debtAllowanceNotes = value
                OnPropertyChanged("DebtAllowanceNotes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True by the constructor, so a new debtor starts out flagged. Setting it False afterwards
    ''' is an ordinary tracked change.
    ''' </summary>
    <DataMember()>
    Public Property RequiresFinanceSync() As Boolean
        Get
            Return _requiresFinanceSync
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_requiresFinanceSync, value) Then
                ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _requiresFinanceSync)
                _requiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A caller converting a larger integer into Byte gets an OverflowException for values outside
    ''' 0 to 255 under Visual Basic's default overflow checking, before this setter is even reached.
    ''' </summary>
    <DataMember()>
    Public Property Classification() As Byte
        Get
            Return _classification
        End Get
        Set(ByVal value As Byte)
            If Not Equals(_classification, value) Then
                ChangeTracker.RecordOriginalValue("Classification", _classification)
                _classification = value
                OnPropertyChanged("Classification")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DDEnabled and the DD fields that follow are stored independently. Nothing in this class
    ''' requires the account details to be filled in when the flag is True.
    ''' </summary>
    <DataMember()>
    Public Property DDEnabled() As Boolean
        Get
            Return _dDEnabled
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_dDEnabled, value) Then
                ChangeTracker.RecordOriginalValue("DDEnabled", _dDEnabled)
                _dDEnabled = value
                OnPropertyChanged("DDEnabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sort code and account number are plain strings with no format or length check here.
    ''' </summary>
    <DataMember()>
    Public Property DDSortCode() As String
        Get
            Return _dDSortCode
        End Get
        Set(ByVal value As String)
            If Not Equals(_dDSortCode, value) Then
                ChangeTracker.RecordOriginalValue("DDSortCode", _dDSortCode)
                _dDSortCode = value
                OnPropertyChanged("DDSortCode")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDAccountNo() As String
        Get
            Return _dDAccountNo
        End Get
        Set(ByVal value As String)
            If Not Equals(_dDAccountNo, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountNo", _dDAccountNo)
                _dDAccountNo = value
                OnPropertyChanged("DDAccountNo")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDAccountName() As String
        Get
            Return _dDAccountName
        End Get
        Set(ByVal value As String)
            If Not Equals(_dDAccountName, value) Then
                ChangeTracker.RecordOriginalValue("DDAccountName", _dDAccountName)
                _dDAccountName = value
                OnPropertyChanged("DDAccountName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal equality ignores scale, so changing 0 to 0.00 is not a change: no original value is
    ''' recorded and the state stays as it was.
    ''' </summary>
    <DataMember()>
    Public Property DDAmount() As Decimal
        Get
            Return _dDAmount
        End Get
        Set(ByVal value As Decimal)
            If Not Equals(_dDAmount, value) Then
                ChangeTracker.RecordOriginalValue("DDAmount", _dDAmount)
                _dDAmount = value
                OnPropertyChanged("DDAmount")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDRef() As String
        Get
            Return _dDRef
        End Get
        Set(ByVal value As String)
            If Not Equals(_dDRef, value) Then
                ChangeTracker.RecordOriginalValue("DDRef", _dDRef)
                _dDRef = value
                OnPropertyChanged("DDRef")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The GA name and address fields from here to GAPostcode start as empty strings. RecordCardDsc
    ''' does not use them; it takes names from the linked contact.
    ''' </summary>
    <DataMember()>
    Public Property GAInitials() As String
        Get
            Return _gAInitials
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAInitials, value) Then
                ChangeTracker.RecordOriginalValue("GAInitials", _gAInitials)
                _gAInitials = value
                OnPropertyChanged("GAInitials")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GATitle() As String
        Get
            Return _gATitle
        End Get
        Set(ByVal value As String)
            If Not Equals(_gATitle, value) Then
                ChangeTracker.RecordOriginalValue("GATitle", _gATitle)
                _gATitle = value
                OnPropertyChanged("GATitle")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GALastName() As String
        Get
            Return _gALastName
        End Get
        Set(ByVal value As String)
            If Not Equals(_gALastName, value) Then
                ChangeTracker.RecordOriginalValue("GALastName", _gALastName)
                _gALastName = value
                OnPropertyChanged("GALastName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GAFirstName() As String
        Get
            Return _gAFirstName
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAFirstName, value) Then
                ChangeTracker.RecordOriginalValue("GAFirstName", _gAFirstName)
                _gAFirstName = value
                OnPropertyChanged("GAFirstName")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GAAddressLine1() As String
        Get
            Return _gAAddressLine1
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAAddressLine1, value) Then
                ChangeTracker.RecordOriginalValue("GAAddressLine1", _gAAddressLine1)
                _gAAddressLine1 = value
                OnPropertyChanged("GAAddressLine1")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GAAddressLine2() As String
        Get
            Return _gAAddressLine2
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAAddressLine2, value) Then
                ChangeTracker.RecordOriginalValue("GAAddressLine2", _gAAddressLine2)
                _gAAddressLine2 = value
                OnPropertyChanged("GAAddressLine2")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GATown() As String
        Get
            Return _gATown
        End Get
        Set(ByVal value As String)
            If Not Equals(_gATown, value) Then
                ChangeTracker.RecordOriginalValue("GATown", _gATown)
                _gATown = value
                OnPropertyChanged("GATown")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GAPostcode() As String
        Get
            Return _gAPostcode
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAPostcode, value) Then
                ChangeTracker.RecordOriginalValue("GAPostcode", _gAPostcode)
                _gAPostcode = value
                OnPropertyChanged("GAPostcode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status string for the GA fields, 'N' for a new debtor, compared case-sensitively like the
    ''' other strings.
    ''' </summary>
    <DataMember()>
    Public Property GAStatus() As String
        Get
            Return _gAStatus
        End Get
        Set(ByVal value As String)
            If Not Equals(_gAStatus, value) Then
                ChangeTracker.RecordOriginalValue("GAStatus", _gAStatus)
                _gAStatus = value
                OnPropertyChanged("GAStatus")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property GAApplicationDate() As Nullable(Of Date)
        Get
            Return _gAApplicationDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Equals(_gAApplicationDate, value) Then
                ChangeTracker.RecordOriginalValue("GAApplicationDate", _gAApplicationDate)
                _gAApplicationDate = value
                OnPropertyChanged("GAApplicationDate")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property DDStartDate() As Nullable(Of Date)
        Get
            Return _dDStartDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Equals(_dDStartDate, value) Then
                ChangeTracker.RecordOriginalValue("DDStartDate", _dDStartDate)
                _dDStartDate = value
                OnPropertyChanged("DDStartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer count of months. The setter accepts negative values and sets no upper limit.
    ''' </summary>
    <DataMember()>
    Public Property DDNoOfMonths() As Integer
        Get
            Return _dDNoOfMonths
        End Get
        Set(ByVal value As Integer)
            If Not Equals(_dDNoOfMonths, value) Then
                ChangeTracker.RecordOriginalValue("DDNoOfMonths", _dDNoOfMonths)
                _dDNoOfMonths = value
                OnPropertyChanged("DDNoOfMonths")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal like DDAmount, so equality ignores trailing zeros: moving from 5 to 5.00 records
    ''' nothing and fires no notification.
    ''' </summary>
    <DataMember()>
    Public Property DDFinalPayment() As Decimal
        Get
            Return _dDFinalPayment
        End Get
        Set(ByVal value As Decimal)
            If Not Equals(_dDFinalPayment, value) Then
                ChangeTracker.RecordOriginalValue("DDFinalPayment", _dDFinalPayment)
                _dDFinalPayment = value
                OnPropertyChanged("DDFinalPayment")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property UseReminderLetter() As Boolean
        Get
            Return _useReminderLetter
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_useReminderLetter, value) Then
                ChangeTracker.RecordOriginalValue("UseReminderLetter", _useReminderLetter)
                _useReminderLetter = value
                OnPropertyChanged("UseReminderLetter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Never set by the constructor, so new debtors carry Nothing and the first date assigned
    ''' counts as a change.
    ''' </summary>
    <DataMember()>
    Public Property ChasePayment() As Nullable(Of Date)
        Get
            Return _chasePayment
        End Get
        Set(ByVal value As Nullable(Of Date))
            If Not Equals(_chasePayment, value) Then
                ChangeTracker.RecordOriginalValue("ChasePayment", _chasePayment)
                _chasePayment = value
                OnPropertyChanged("ChasePayment")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Optional link key. Besides recording and notifying, the setter drops
    ''' tblContactByPrimaryContactID when that contact's ContactID no longer matches the new value,
    ''' so the key and the reference do not disagree after a set.
    ''' </summary>
    <DataMember()>
    Public Property PrimaryContactID() As Nullable(Of Guid)
        Get
            Return _primaryContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Equals(_primaryContactID, value) Then
                ChangeTracker.RecordOriginalValue("PrimaryContactID", _primaryContactID)
                ' The serializer fills members one at a time, so during deserialization the key
                ' and the reference can briefly disagree. The check is skipped then, keeping both
                ' as they arrive.
                If Not IsDeserializing Then
                    ' Clearing the reference re-enters this setter:
                    ' FixuptblContactByPrimaryContactID finds no contact and, with skipKeys False,
                    ' assigns PrimaryContactID = Nothing. Traced with old key C and new key X, the
                    ' nested call stores Nothing and notifies, then this outer call stores X and
                    ' notifies again. The final key is X, and RecordOriginalValue has been called
                    ' with C and then with Nothing.
                    If tblContactByPrimaryContactID IsNot Nothing AndAlso Not Equals(tblContactByPrimaryContactID.ContactID, value) Then
                        tblContactByPrimaryContactID = Nothing
                    End If
                End If
                _primaryContactID = value
                OnPropertyChanged("PrimaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same key-and-reference rule as PrimaryContactID, applied to tblContactBySecondaryContactID
    ''' and that contact's tblDebtorBySecondaryContactID collection.
    ''' </summary>
    <DataMember()>
    Public Property SecondaryContactID() As Nullable(Of Guid)
        Get
            Return _secondaryContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Equals(_secondaryContactID, value) Then
                ChangeTracker.RecordOriginalValue("SecondaryContactID", _secondaryContactID)
                If Not IsDeserializing Then
                    If tblContactBySecondaryContactID IsNot Nothing AndAlso Not Equals(tblContactBySecondaryContactID.ContactID, value) Then
                        tblContactBySecondaryContactID = Nothing
                    End If
                End If
                _secondaryContactID = value
                OnPropertyChanged("SecondaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handled like the primary link. Assigning Nothing also clears the reference, because a
    ''' contact's Guid ContactID never equals Nothing under Object.Equals.
    ''' </summary>
    <DataMember()>
    Public Property ThirdContactID() As Nullable(Of Guid)
        Get
            Return _thirdContactID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If Not Equals(_thirdContactID, value) Then
                ChangeTracker.RecordOriginalValue("ThirdContactID", _thirdContactID)
                If Not IsDeserializing Then
                    If tblContactByThirdContactID IsNot Nothing AndAlso Not Equals(tblContactByThirdContactID.ContactID, value) Then
                        tblContactByThirdContactID = Nothing
                    End If
                End If
                _thirdContactID = value
                OnPropertyChanged("ThirdContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read and written by GetArchive and SetArchive. It is the last entry in
    ''' GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Navigation to the identifying contact. The IsNot test makes reassigning the same object a
    ''' no-op, which ends any round trip if the contact's own fixup assigns this property back.
    ''' </summary>
    <DataMember()>
    Public Property tblContactByDebtor() As tblContact
        Get
            Return _tblContactByDebtor
        End Get
        Set(ByVal value As tblContact)
            If _tblContactByDebtor IsNot value Then
                ' While tracked and not Added, a non-Nothing contact is accepted only if its
                ' ContactID already equals Debtor. A contact with another ID would force a key
                ' change, which the Debtor setter forbids in those states. Assigning Nothing is
                ' never blocked here.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                    If Not Equals(Debtor, value.ContactID) Then
                        Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                    End If
                End If
                ' The previous contact is kept so the fixup can clear its back-reference and
                ' record it as the original value.
                Dim previousValue As tblContact = _tblContactByDebtor
                _tblContactByDebtor = value
                FixuptblContactByDebtor(previousValue)
                ' OnNavigationPropertyChanged raises PropertyChanged without touching the tracker
                ' state. Any state change comes from the Debtor assignment inside the fixup, and
                ' only when the contact's ID differs.
                OnNavigationPropertyChanged("tblContactByDebtor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Optional contact link with no key guard, so it can change in any tracker state. The fixup
    ''' pushes the new contact's ContactID into PrimaryContactID, or Nothing when the link is
    ''' cleared.
    ''' </summary>
    <DataMember()>
    Public Property tblContactByPrimaryContactID() As tblContact
        Get
            Return _tblContactByPrimaryContactID
        End Get
        Set(ByVal value As tblContact)
            If _tblContactByPrimaryContactID IsNot value Then
                Dim previousValue As tblContact = _tblContactByPrimaryContactID
                _tblContactByPrimaryContactID = value
                FixuptblContactByPrimaryContactID(previousValue)
                OnNavigationPropertyChanged("tblContactByPrimaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this reference updates SecondaryContactID through the fixup. It also moves the
    ''' debtor from the previous contact's tblDebtorBySecondaryContactID to the new one's.
    ''' </summary>
    <DataMember()>
    Public Property tblContactBySecondaryContactID() As tblContact
        Get
            Return _tblContactBySecondaryContactID
        End Get
        Set(ByVal value As tblContact)
            If _tblContactBySecondaryContactID IsNot value Then
                Dim previousValue As tblContact = _tblContactBySecondaryContactID
                _tblContactBySecondaryContactID = value
                FixuptblContactBySecondaryContactID(previousValue)
                OnNavigationPropertyChanged("tblContactBySecondaryContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third optional link. Assigning a contact that already lists this debtor in
    ''' tblDebtorByThirdContactID does not add it twice, because the fixup checks Contains first.
    ''' </summary>
    <DataMember()>
    Public Property tblContactByThirdContactID() As tblContact
        Get
            Return _tblContactByThirdContactID
        End Get
        Set(ByVal value As tblContact)
            If _tblContactByThirdContactID IsNot value Then
                Dim previousValue As tblContact = _tblContactByThirdContactID
                _tblContactByThirdContactID = value
                FixuptblContactByThirdContactID(previousValue)
                OnNavigationPropertyChanged("tblContactByThirdContactID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' First of 26 child collections, all built the same way. The getter never returns Nothing: on
    ''' first read it creates an empty TrackableCollection and hooks FixuptblDebtorRemissions to
    ''' CollectionChanged. Later adds and removes then keep each child's tblDebtor in step.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorRemissions() As TrackableCollection(Of tblDebtorRemission)
        Get
            If _tblDebtorRemissions Is Nothing Then
                _tblDebtorRemissions = New TrackableCollection(Of tblDebtorRemission)
                AddHandler _tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
            End If
            Return _tblDebtorRemissions
        End Get
        Set(ByVal value As TrackableCollection(Of tblDebtorRemission))
            ' Replacing the collection object is allowed only while tracking is off; with tracking
            ' on it throws InvalidOperationException. Re-assigning the same instance is a no-op
            ' and does not throw.
            If Not ReferenceEquals(_tblDebtorRemissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler moves with the collection. It is detached from the old instance, so
                ' later changes there no longer touch this debtor, and attached to the new one.
                ' Items already inside the new collection raise no event, so this swap does not
                ' set their tblDebtor.
                If _tblDebtorRemissions IsNot Nothing Then
                    RemoveHandler _tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
                End If
                _tblDebtorRemissions = value
                ' Nothing may be assigned. The next read of the getter then creates a fresh,
                ' empty, hooked collection.
                If _tblDebtorRemissions IsNot Nothing Then
                    AddHandler _tblDebtorRemissions.CollectionChanged, AddressOf FixuptblDebtorRemissions
                End If
                ' Reported as a navigation change, so a collection swap does not move the tracker
                ' to Modified.
                OnNavigationPropertyChanged("tblDebtorRemissions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Diary pupil children, created lazily and wired to FixuptblDiaryPupils. AddEntityToCollection
    ''' reaches this getter for tblDiaryPupil entities, so that path also creates the collection
    ''' when needed.
    ''' </summary>
    <DataMember()>
    Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
        Get
            If _tblDiaryPupils Is Nothing Then
                _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)
                AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
            End If
            Return _tblDiaryPupils
        End Get
        Set(ByVal value As TrackableCollection(Of tblDiaryPupil))
            If Not ReferenceEquals(_tblDiaryPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Credit submission children. After a swap, the old instance keeps its items but no longer
    ''' reports their changes to this debtor's fixup.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditSubmissions() As TrackableCollection(Of tblDLCreditSubmission)
        Get
            If _tblDLCreditSubmissions Is Nothing Then
                _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)
                AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
            End If
            Return _tblDLCreditSubmissions
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLCreditSubmission))
            If Not ReferenceEquals(_tblDLCreditSubmissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCreditSubmissions IsNot Nothing Then
                    RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                _tblDLCreditSubmissions = value
                If _tblDLCreditSubmissions IsNot Nothing Then
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                OnNavigationPropertyChanged("tblDLCreditSubmissions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invoice children. ClearNavigationProperties reads this getter, so deleting a debtor whose
    ''' invoices were never read first allocates an empty collection and then clears it.
    ''' </summary>
    <DataMember()>
    Public Property tblDLInvoices() As TrackableCollection(Of tblDLInvoice)
        Get
            If _tblDLInvoices Is Nothing Then
                _tblDLInvoices = New TrackableCollection(Of tblDLInvoice)
                AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
            End If
            Return _tblDLInvoices
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLInvoice))
            If Not ReferenceEquals(_tblDLInvoices, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLInvoices IsNot Nothing Then
                    RemoveHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                _tblDLInvoices = value
                If _tblDLInvoices IsNot Nothing Then
                    AddHandler _tblDLInvoices.CollectionChanged, AddressOf FixuptblDLInvoices
                End If
                OnNavigationPropertyChanged("tblDLInvoices")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Event delegate children. RemoveEntityFromCollection also goes through this getter, so
    ''' removing from a collection never read before creates it empty first.
    ''' </summary>
    <DataMember()>
    Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
        Get
            If _tblEventDelegates Is Nothing Then
                _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)
                AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
            End If
            Return _tblEventDelegates
        End Get
        Set(ByVal value As TrackableCollection(Of tblEventDelegate))
            If Not ReferenceEquals(_tblEventDelegates, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblEventDelegates IsNot Nothing Then
                    RemoveHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                _tblEventDelegates = value
                If _tblEventDelegates IsNot Nothing Then
                    AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
                End If
                OnNavigationPropertyChanged("tblEventDelegates")
            End If
        End Set
    End Property

    ''' <summary>
    ''' External bad debt children. Each element added here gets tblDebtor set to this debtor by the
    ''' fixup, whatever debtor it pointed at before.
    ''' </summary>
    <DataMember()>
    Public Property tblExternalBadDebts() As TrackableCollection(Of tblExternalBadDebt)
        Get
            If _tblExternalBadDebts Is Nothing Then
                _tblExternalBadDebts = New TrackableCollection(Of tblExternalBadDebt)
                AddHandler _tblExternalBadDebts.CollectionChanged, AddressOf FixuptblExternalBadDebts
            End If
            Return _tblExternalBadDebts
        End Get
        Set(ByVal value As TrackableCollection(Of tblExternalBadDebt))
            If Not ReferenceEquals(_tblExternalBadDebts, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblExternalBadDebts IsNot Nothing Then
                    RemoveHandler _tblExternalBadDebts.CollectionChanged, AddressOf FixuptblExternalBadDebts
                End If
                _tblExternalBadDebts = value
                If _tblExternalBadDebts IsNot Nothing Then
                    AddHandler _tblExternalBadDebts.CollectionChanged, AddressOf FixuptblExternalBadDebts
                End If
                OnNavigationPropertyChanged("tblExternalBadDebts")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Group member billing periods. The getter and setter keep exactly one
    ''' FixuptblGroupMemberBillingPeriods subscription on whichever instance is current.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupMemberBillingPeriods() As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            If _tblGroupMemberBillingPeriods Is Nothing Then
                _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)
                AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                _tblGroupMemberBillingPeriods = value
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Group waiting list entries. A swap while tracking is off moves the handler but does not
    ''' re-point the items, since no CollectionChanged is raised for them.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupWaitingLists() As TrackableCollection(Of tblGroupWaitingList)
        Get
            If _tblGroupWaitingLists Is Nothing Then
                _tblGroupWaitingLists = New TrackableCollection(Of tblGroupWaitingList)
                AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
            End If
            Return _tblGroupWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupWaitingList))
            If Not ReferenceEquals(_tblGroupWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupWaitingLists IsNot Nothing Then
                    RemoveHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                _tblGroupWaitingLists = value
                If _tblGroupWaitingLists IsNot Nothing Then
                    AddHandler _tblGroupWaitingLists.CollectionChanged, AddressOf FixuptblGroupWaitingLists
                End If
                OnNavigationPropertyChanged("tblGroupWaitingLists")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Internal billing children. The setter compares instances with ReferenceEquals, so assigning
    ''' a different collection holding the same items still counts as a swap.
    ''' </summary>
    <DataMember()>
    Public Property tblInternalBillings() As TrackableCollection(Of tblInternalBilling)
        Get
            If _tblInternalBillings Is Nothing Then
                _tblInternalBillings = New TrackableCollection(Of tblInternalBilling)
                AddHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
            End If
            Return _tblInternalBillings
        End Get
        Set(ByVal value As TrackableCollection(Of tblInternalBilling))
            If Not ReferenceEquals(_tblInternalBillings, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblInternalBillings IsNot Nothing Then
                    RemoveHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
                End If
                _tblInternalBillings = value
                If _tblInternalBillings IsNot Nothing Then
                    AddHandler _tblInternalBillings.CollectionChanged, AddressOf FixuptblInternalBillings
                End If
                OnNavigationPropertyChanged("tblInternalBillings")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Journal lines, wired to FixuptblJournalLines, which passes additions and removals to the
    ''' tracker under 'tblJournalLines' when tracking is on.
    ''' </summary>
    <DataMember()>
    Public Property tblJournalLines() As TrackableCollection(Of tblJournalLine)
        Get
            If _tblJournalLines Is Nothing Then
                _tblJournalLines = New TrackableCollection(Of tblJournalLine)
                AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
            End If
            Return _tblJournalLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblJournalLine))
            If Not ReferenceEquals(_tblJournalLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblJournalLines IsNot Nothing Then
                    RemoveHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                _tblJournalLines = value
                If _tblJournalLines IsNot Nothing Then
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                OnNavigationPropertyChanged("tblJournalLines")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Online tuition children. Like every collection here it is a DataMember, so Clone and any
    ''' DataContract transfer carry its items along with the debtor.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineTuitions() As TrackableCollection(Of tblOnlineTuition)
        Get
            If _tblOnlineTuitions Is Nothing Then
                _tblOnlineTuitions = New TrackableCollection(Of tblOnlineTuition)
                AddHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
            End If
            Return _tblOnlineTuitions
        End Get
        Set(ByVal value As TrackableCollection(Of tblOnlineTuition))
            If Not ReferenceEquals(_tblOnlineTuitions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineTuitions IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
                End If
                _tblOnlineTuitions = value
                If _tblOnlineTuitions IsNot Nothing Then
                    AddHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
                End If
                OnNavigationPropertyChanged("tblOnlineTuitions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Payslip lines. The AddHandler in the getter runs only on the read that creates the
    ''' collection, so repeated reads do not stack handlers.
    ''' </summary>
    <DataMember()>
    Public Property tblPayslipLines() As TrackableCollection(Of tblPayslipLine)
        Get
            If _tblPayslipLines Is Nothing Then
                _tblPayslipLines = New TrackableCollection(Of tblPayslipLine)
                AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
            End If
            Return _tblPayslipLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblPayslipLine))
            If Not ReferenceEquals(_tblPayslipLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPayslipLines IsNot Nothing Then
                    RemoveHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                End If
                _tblPayslipLines = value
                If _tblPayslipLines IsNot Nothing Then
                    AddHandler _tblPayslipLines.CollectionChanged, AddressOf FixuptblPayslipLines
                End If
                OnNavigationPropertyChanged("tblPayslipLines")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pupil applications. The exception text in the setter is shared by all 26 collections and
    ''' does not name the property that was refused.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilApplication))
            If Not ReferenceEquals(_tblPupilApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilApplications IsNot Nothing Then
                    RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                _tblPupilApplications = value
                If _tblPupilApplications IsNot Nothing Then
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                OnNavigationPropertyChanged("tblPupilApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pupil billing periods. After a swap, the new instance is reported with
    ''' OnNavigationPropertyChanged under this property's own name.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilBillingPeriods() As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriods Is Nothing Then
                _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
            End If
            Return _tblPupilBillingPeriods
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not ReferenceEquals(_tblPupilBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                _tblPupilBillingPeriods = value
                If _tblPupilBillingPeriods IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pupil tuition children, wired to FixuptblPupilTuitions. They are separate from
    ''' tblOnlineTuitions and tblPupilTuitionCredits, which have their own element types and
    ''' handlers.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitions() As TrackableCollection(Of tblPupilTuition)
        Get
            If _tblPupilTuitions Is Nothing Then
                _tblPupilTuitions = New TrackableCollection(Of tblPupilTuition)
                AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
            End If
            Return _tblPupilTuitions
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilTuition))
            If Not ReferenceEquals(_tblPupilTuitions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitions IsNot Nothing Then
                    RemoveHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                _tblPupilTuitions = value
                If _tblPupilTuitions IsNot Nothing Then
                    AddHandler _tblPupilTuitions.CollectionChanged, AddressOf FixuptblPupilTuitions
                End If
                OnNavigationPropertyChanged("tblPupilTuitions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tuition credit children. A collection set to Nothing while untracked reappears empty and
    ''' freshly hooked on the next read.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionCredits() As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilTuitionCredit))
            If Not ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Pupil waiting list entries. ClearNavigationProperties empties this by calling Clear on the
    ''' current instance rather than replacing it, so the hooked handler stays in place.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(ByVal value As TrackableCollection(Of tblPupilWaitingList))
            If Not ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resource applications. When tracking is on, adding an application also starts tracking on it
    ''' if its tracker is not yet enabled.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceApplication))
            If Not ReferenceEquals(_tblResourceApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceApplications IsNot Nothing Then
                    RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                _tblResourceApplications = value
                If _tblResourceApplications IsNot Nothing Then
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                OnNavigationPropertyChanged("tblResourceApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resource hire loans. Removing a loan through the collection clears its tblDebtor only if it
    ''' still points at this debtor.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoans() As TrackableCollection(Of tblResourceHireLoan)
        Get
            If _tblResourceHireLoans Is Nothing Then
                _tblResourceHireLoans = New TrackableCollection(Of tblResourceHireLoan)
                AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
            End If
            Return _tblResourceHireLoans
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceHireLoan))
            If Not ReferenceEquals(_tblResourceHireLoans, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceHireLoans IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                _tblResourceHireLoans = value
                If _tblResourceHireLoans IsNot Nothing Then
                    AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                OnNavigationPropertyChanged("tblResourceHireLoans")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returned receipts. Like the other child collections, it is filled only through the
    ''' collection itself or through AddEntityToCollection, never by the constructor.
    ''' </summary>
    <DataMember()>
    Public Property tblReturnedReceipts() As TrackableCollection(Of tblReturnedReceipt)
        Get
            If _tblReturnedReceipts Is Nothing Then
                _tblReturnedReceipts = New TrackableCollection(Of tblReturnedReceipt)
                AddHandler _tblReturnedReceipts.CollectionChanged, AddressOf FixuptblReturnedReceipts
            End If
            Return _tblReturnedReceipts
        End Get
        Set(ByVal value As TrackableCollection(Of tblReturnedReceipt))
            If Not ReferenceEquals(_tblReturnedReceipts, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblReturnedReceipts IsNot Nothing Then
                    RemoveHandler _tblReturnedReceipts.CollectionChanged, AddressOf FixuptblReturnedReceipts
                End If
                _tblReturnedReceipts = value
                If _tblReturnedReceipts IsNot Nothing Then
                    AddHandler _tblReturnedReceipts.CollectionChanged, AddressOf FixuptblReturnedReceipts
                End If
                OnNavigationPropertyChanged("tblReturnedReceipts")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sponsor children, reached by AddEntityToCollection and RemoveEntityFromCollection through
    ''' the tblSponsor case.
    ''' </summary>
    <DataMember()>
    Public Property tblSponsors() As TrackableCollection(Of tblSponsor)
        Get
            If _tblSponsors Is Nothing Then
                _tblSponsors = New TrackableCollection(Of tblSponsor)
                AddHandler _tblSponsors.CollectionChanged, AddressOf FixuptblSponsors
            End If
            Return _tblSponsors
        End Get
        Set(ByVal value As TrackableCollection(Of tblSponsor))
            If Not ReferenceEquals(_tblSponsors, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSponsors IsNot Nothing Then
                    RemoveHandler _tblSponsors.CollectionChanged, AddressOf FixuptblSponsors
                End If
                _tblSponsors = value
                If _tblSponsors IsNot Nothing Then
                    AddHandler _tblSponsors.CollectionChanged, AddressOf FixuptblSponsors
                End If
                OnNavigationPropertyChanged("tblSponsors")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Subscription applications. Tracked removals go to RecordRemovalFromCollectionProperties
    ''' under 'tblSubscriptionApplications'.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionApplications() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionApplication))
            If Not ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Subscription member billing periods. The fixup handler name, the tracker key and the
    ''' notification text all follow the property name, so renaming the property means changing all
    ''' of them.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionMemberBillingPeriods() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                _tblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
                AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
            End If
            Return _tblSubscriptionMemberBillingPeriods
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not ReferenceEquals(_tblSubscriptionMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                _tblSubscriptionMemberBillingPeriods = value
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Summons, with element type tblSummon. The plural property name differs from the singular
    ''' type name, and AddEntityToCollection maps between the two explicitly.
    ''' </summary>
    <DataMember()>
    Public Property tblSummons() As TrackableCollection(Of tblSummon)
        Get
            If _tblSummons Is Nothing Then
                _tblSummons = New TrackableCollection(Of tblSummon)
                AddHandler _tblSummons.CollectionChanged, AddressOf FixuptblSummons
            End If
            Return _tblSummons
        End Get
        Set(ByVal value As TrackableCollection(Of tblSummon))
            If Not ReferenceEquals(_tblSummons, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSummons IsNot Nothing Then
                    RemoveHandler _tblSummons.CollectionChanged, AddressOf FixuptblSummons
                End If
                _tblSummons = value
                If _tblSummons IsNot Nothing Then
                    AddHandler _tblSummons.CollectionChanged, AddressOf FixuptblSummons
                End If
                OnNavigationPropertyChanged("tblSummons")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Credit children of type tblDLCredit, kept apart from tblDLCreditSubmissions. Each collection
    ''' has its own handler, so a change to one does not reach the items of the other.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCredits() As TrackableCollection(Of tblDLCredit)
        Get
            If _tblDLCredits Is Nothing Then
                _tblDLCredits = New TrackableCollection(Of tblDLCredit)
                AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
            End If
            Return _tblDLCredits
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLCredit))
            If Not ReferenceEquals(_tblDLCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCredits IsNot Nothing Then
                    RemoveHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                _tblDLCredits = value
                If _tblDLCredits IsNot Nothing Then
                    AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                OnNavigationPropertyChanged("tblDLCredits")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Billing adjustments: the last child collection, and the last one ClearNavigationProperties
    ''' clears.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorBillingAdjustments() As TrackableCollection(Of tblDebtorBillingAdjustment)
        Get
            If _tblDebtorBillingAdjustments Is Nothing Then
                _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
            End If
            Return _tblDebtorBillingAdjustments
        End Get
        Set(ByVal value As TrackableCollection(Of tblDebtorBillingAdjustment))
            If Not ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                _tblDebtorBillingAdjustments = value
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
                End If
                OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
            End If
        End Set
    End Property

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Central notifier for scalar changes. Added and Deleted are left as they are, so a new entity
    ''' stays Added, and the foreign-key resets run by ClearNavigationProperties during deletion do
    ''' not move a Deleted entity to Modified. Any other state becomes Modified. Setting a value
    ''' back does not restore Unchanged, since nothing here compares against the original.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises PropertyChanged only. Navigation and collection swaps leave the tracker state
    ''' untouched.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private but implementing INotifyPropertyChanged.PropertyChanged, so listeners can attach
    ''' only through the interface, as data-binding code does.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily on first access and serialized as a DataMember. Both the getter and the
    ''' setter keep HandleObjectStateChanging attached to the current tracker, so a Deleted
    ''' transition reported by that tracker clears this entity's navigation properties.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Detaching from the old tracker first stops a replaced tracker's later state changes
            ' from clearing this entity's links.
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
    ''' Called on each state change the tracker reports. Only a move to Deleted has an effect: it
    ''' cuts the four contact links and empties the child collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Not attached anywhere in this class. Its signature matches ObjectStateChanging, so it can be
    ''' attached to another entity's tracker; when that entity moves to Deleted, this debtor is
    ''' marked deleted as well.
    ''' </summary>
    Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            Me.MarkAsDeleted()
        End If
    End Sub

    ''' <summary>
    ''' Readable by subclasses, but set only by the two serialization callbacks below.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' Called by the serializer before any member is filled. Without this flag, each member the
    ''' serializer writes would run the fixups against half-filled objects, and the foreign-key
    ''' setters could drop references set a moment earlier.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Called after all members are filled. The flag is cleared before tracking is switched on.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' From here on, the key guard and the collection-swap guard apply to the restored object.
        ' Fixups are not re-run; the links come back as the serialized references, both ends
        ' included.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Cuts every link of this debtor. The four contact references are set to Nothing through their
    ''' setters, so each fixup removes this debtor from the old contact's side. The three optional
    ''' keys become Nothing, while Debtor keeps its value because its fixup has no key reset. Each
    ''' child collection is read through its getter, which creates it if needed, and then cleared.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblContactByDebtor = Nothing
        tblContactByPrimaryContactID = Nothing
        tblContactBySecondaryContactID = Nothing
        tblContactByThirdContactID = Nothing
        ' Clear goes through the collection, so whatever CollectionChanged it raises reaches the
        ' fixup handler. An event without OldItems leaves the removed children's tblDebtor as it
        ' was.
        tblDebtorRemissions.Clear()
        tblDiaryPupils.Clear()
        tblDLCreditSubmissions.Clear()
        tblDLInvoices.Clear()
        tblEventDelegates.Clear()
        tblExternalBadDebts.Clear()
        tblGroupMemberBillingPeriods.Clear()
        tblGroupWaitingLists.Clear()
        tblInternalBillings.Clear()
        tblJournalLines.Clear()
        tblOnlineTuitions.Clear()
        tblPayslipLines.Clear()
        tblPupilApplications.Clear()
        tblPupilBillingPeriods.Clear()
        tblPupilTuitions.Clear()
        tblPupilTuitionCredits.Clear()
        tblPupilWaitingLists.Clear()
        tblResourceApplications.Clear()
        tblResourceHireLoans.Clear()
        tblReturnedReceipts.Clear()
        tblSponsors.Clear()
        tblSubscriptionApplications.Clear()
        tblSubscriptionMemberBillingPeriods.Clear()
        tblSummons.Clear()
        tblDLCredits.Clear()
        tblDebtorBillingAdjustments.Clear()
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps the one-to-one link with the identifying contact consistent after tblContactByDebtor
    ''' changes.
    ''' </summary>
    Private Sub FixuptblContactByDebtor(ByVal previousValue As tblContact)
        ' Skipped during deserialization, so restoring the reference neither rewires the contact
        ' nor touches the tracker.
        If IsDeserializing Then
            Return
        End If

        ' The old contact's back-reference is cleared only if it still points here, so a contact
        ' that has meanwhile been attached to another debtor keeps that link.
        If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblDebtorByDebtor, Me) Then
            previousValue.tblDebtorByDebtor = Nothing
        End If

        ' Setting the back-reference and then copying ContactID into Debtor makes the contact the
        ' source of the key. If Debtor differs while the debtor is tracked outside Added, that
        ' assignment would throw, but the navigation setter's own guard has already rejected such
        ' a contact.
        If tblContactByDebtor IsNot Nothing Then
            tblContactByDebtor.tblDebtorByDebtor = Me
            Debtor = tblContactByDebtor.ContactID
        End If

        ' Original-value bookkeeping for the link. If the recorded original is the contact now
        ' assigned, the change has been undone and the entry is removed; otherwise the previous
        ' contact is recorded. For example, replacing contact A with B records A, and putting A
        ' back finds A as the original and removes the entry. A newly linked contact that is not
        ' yet tracked then starts tracking.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByDebtor") AndAlso ChangeTracker.OriginalValues("tblContactByDebtor") Is tblContactByDebtor Then
                ChangeTracker.OriginalValues.Remove("tblContactByDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByDebtor", previousValue)
            End If
            If tblContactByDebtor IsNot Nothing AndAlso Not tblContactByDebtor.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same role for the optional primary contact, which is one-to-many: the debtor moves between
    ''' the contacts' tblDebtorByPrimaryContactID collections. skipKeys lets a caller keep
    ''' PrimaryContactID when the reference is cleared; the one call in this class passes the
    ''' default False.
    ''' </summary>
    Private Sub FixuptblContactByPrimaryContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        ' Checking Contains before Remove and before Add keeps the debtor at most once in each
        ' contact's collection, even when a fixup runs twice for the same pair.
        If previousValue IsNot Nothing AndAlso previousValue.tblDebtorByPrimaryContactID.Contains(Me) Then
            previousValue.tblDebtorByPrimaryContactID.Remove(Me)
        End If

        If tblContactByPrimaryContactID IsNot Nothing Then
            If Not tblContactByPrimaryContactID.tblDebtorByPrimaryContactID.Contains(Me) Then
                tblContactByPrimaryContactID.tblDebtorByPrimaryContactID.Add(Me)
            End If
            ' The key follows the reference: linking contact K writes K's ContactID into
            ' PrimaryContactID. That setter then finds the reference matching and leaves it in
            ' place.
            PrimaryContactID = tblContactByPrimaryContactID.ContactID
        ElseIf Not skipKeys Then
            ' Clearing the reference clears the key too, unless skipKeys is True.
            PrimaryContactID = Nothing
        End If

        ' Same undo-aware recording as the identifying link: reassigning the originally recorded
        ' contact removes the entry instead of recording it again.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByPrimaryContactID") AndAlso ChangeTracker.OriginalValues("tblContactByPrimaryContactID") Is tblContactByPrimaryContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactByPrimaryContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByPrimaryContactID", previousValue)
            End If
            If tblContactByPrimaryContactID IsNot Nothing AndAlso Not tblContactByPrimaryContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByPrimaryContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Secondary-contact counterpart of the primary fixup. It works on
    ''' tblDebtorBySecondaryContactID and SecondaryContactID with the same Contains checks, key copy
    ''' and original-value handling.
    ''' </summary>
    Private Sub FixuptblContactBySecondaryContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDebtorBySecondaryContactID.Contains(Me) Then
            previousValue.tblDebtorBySecondaryContactID.Remove(Me)
        End If

        If tblContactBySecondaryContactID IsNot Nothing Then
            If Not tblContactBySecondaryContactID.tblDebtorBySecondaryContactID.Contains(Me) Then
                tblContactBySecondaryContactID.tblDebtorBySecondaryContactID.Add(Me)
            End If
            SecondaryContactID = tblContactBySecondaryContactID.ContactID
        ElseIf Not skipKeys Then
            SecondaryContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactBySecondaryContactID") AndAlso ChangeTracker.OriginalValues("tblContactBySecondaryContactID") Is tblContactBySecondaryContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactBySecondaryContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactBySecondaryContactID", previousValue)
            End If
            If tblContactBySecondaryContactID IsNot Nothing AndAlso Not tblContactBySecondaryContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactBySecondaryContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Third-contact counterpart. Called from the ThirdContactID setter after a key change, it
    ''' takes the else branch and re-enters that setter with Nothing, as traced for
    ''' PrimaryContactID.
    ''' </summary>
    Private Sub FixuptblContactByThirdContactID(ByVal previousValue As tblContact, Optional ByVal skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDebtorByThirdContactID.Contains(Me) Then
            previousValue.tblDebtorByThirdContactID.Remove(Me)
        End If

        If tblContactByThirdContactID IsNot Nothing Then
            If Not tblContactByThirdContactID.tblDebtorByThirdContactID.Contains(Me) Then
                tblContactByThirdContactID.tblDebtorByThirdContactID.Add(Me)
            End If
            ThirdContactID = tblContactByThirdContactID.ContactID
        ElseIf Not skipKeys Then
            ThirdContactID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContactByThirdContactID") AndAlso ChangeTracker.OriginalValues("tblContactByThirdContactID") Is tblContactByThirdContactID Then
                ChangeTracker.OriginalValues.Remove("tblContactByThirdContactID")
            Else
                ChangeTracker.RecordOriginalValue("tblContactByThirdContactID", previousValue)
            End If
            If tblContactByThirdContactID IsNot Nothing AndAlso Not tblContactByThirdContactID.ChangeTracker.ChangeTrackingEnabled Then
                tblContactByThirdContactID.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles every CollectionChanged on tblDebtorRemissions and keeps the children's side in
    ''' step. New items are pointed at this debtor and, with tracking on, start tracking and are
    ''' recorded as additions. Old items lose their link only if it still points here, and are
    ''' recorded as removals. A replace event carries both lists and is handled new items first; an
    ''' event carrying neither list does nothing.
    ''' </summary>
    Private Sub FixuptblDebtorRemissions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        ' During deserialization, additions are neither relinked nor passed to
        ' RecordAdditionToCollectionProperties.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtorRemission In e.NewItems
                ' Assigned unconditionally, so a child taken from another debtor's collection is
                ' re-pointed at this one.
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' Tracking starts on the child before its addition is recorded, so the child
                    ' is tracked by the time this debtor's tracker notes it.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorRemissions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtorRemission In e.OldItems
                ' ReferenceEquals guard: if the child was already moved to another debtor before
                ' leaving this collection, its new link is kept.
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                ' The removal is recorded even when the link was left alone, because this call
                ' sits outside the guard above.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorRemissions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Diary pupil fixup, following the remissions handler step for step. The string
    ''' 'tblDiaryPupils' passed to the tracker must match the property name.
    ''' </summary>
    Private Sub FixuptblDiaryPupils(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Credit submission fixup. While this debtor is untracked, added items are still linked but
    ''' are neither started nor recorded.
    ''' </summary>
    Private Sub FixuptblDLCreditSubmissions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditSubmission In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCreditSubmission In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Invoice fixup. A removed invoice is never deleted here; it only loses its tblDebtor, if that
    ''' still pointed here, and has its removal recorded.
    ''' </summary>
    Private Sub FixuptblDLInvoices(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLInvoice In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoices", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLInvoice In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoices", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Event delegate fixup. The For Each casts each item in NewItems and OldItems to
    ''' tblEventDelegate, matching the collection's element type.
    ''' </summary>
    Private Sub FixuptblEventDelegates(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' External bad debt fixup. With tracking off, links are still kept in step but nothing is
    ''' recorded and no child is started.
    ''' </summary>
    Private Sub FixuptblExternalBadDebts(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblExternalBadDebt In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblExternalBadDebts", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblExternalBadDebt In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblExternalBadDebts", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Group member billing period fixup. No duplicate check is made here, so each event that
    ''' carries an item runs the link and recording steps again.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Group waiting list fixup. The sender argument is ignored; the handler always records under
    ''' this debtor's 'tblGroupWaitingLists' name.
    ''' </summary>
    Private Sub FixuptblGroupWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupWaitingList In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Internal billing fixup. Whether to record is decided by this debtor's tracker, not by the
    ''' tracker of the billing item.
    ''' </summary>
    Private Sub FixuptblInternalBillings(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblInternalBilling In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillings", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblInternalBilling In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillings", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Journal line fixup. Moving a line between two debtors shows up as a removal in the old
    ''' debtor's handler and an addition in the new one's.
    ''' </summary>
    Private Sub FixuptblJournalLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblJournalLine In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblJournalLine In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Online tuition fixup, recording under 'tblOnlineTuitions' and linking each new tuition
    ''' through its tblDebtor property.
    ''' </summary>
    Private Sub FixuptblOnlineTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuition In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblOnlineTuition In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Payslip line fixup. StartTracking is called only for lines whose tracker is not yet enabled.
    ''' </summary>
    Private Sub FixuptblPayslipLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPayslipLine In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPayslipLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPayslipLine In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslipLines", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil application fixup, keyed 'tblPupilApplications' in the tracker's addition and removal
    ''' records.
    ''' </summary>
    Private Sub FixuptblPupilApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil billing period fixup. The new-items loop runs before the old-items loop, so in a
    ''' replace the incoming period is linked before the outgoing one is released.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil tuition fixup. It returns at once while deserializing, the guard every fixup in this
    ''' class starts with.
    ''' </summary>
    Private Sub FixuptblPupilTuitions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuition In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Tuition credit fixup. Setting item.tblDebtor goes through the credit's own property, so
    ''' whatever logic that property holds runs for each added credit.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pupil waiting list fixup. Additions and removals are recorded one item at a time, in the
    ''' order the event lists them.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Resource application fixup: the same link, start-tracking and recording steps, under
    ''' 'tblResourceApplications'.
    ''' </summary>
    Private Sub FixuptblResourceApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Resource hire loan fixup. A loan removed after being reassigned elsewhere keeps that other
    ''' link, but its removal is still recorded here.
    ''' </summary>
    Private Sub FixuptblResourceHireLoans(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoan In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoans", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returned receipt fixup. Receipts added through AddEntityToCollection arrive here by way of
    ''' the collection's CollectionChanged event.
    ''' </summary>
    Private Sub FixuptblReturnedReceipts(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblReturnedReceipt In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblReturnedReceipts", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblReturnedReceipt In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblReturnedReceipts", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sponsor fixup. Adding a sponsor that already points at this debtor assigns the same
    ''' tblDebtor again and still records the addition when tracking is on.
    ''' </summary>
    Private Sub FixuptblSponsors(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSponsor In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSponsors", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSponsor In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSponsors", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Subscription application fixup, recording under 'tblSubscriptionApplications', the same name
    ''' the collection property reports.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Subscription member billing period fixup. Items are cast to
    ''' tblSubscriptionMemberBillingPeriod and linked back through tblDebtor.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Summon fixup, working on tblSummon items of the tblSummons collection under the 'tblSummons'
    ''' tracker key.
    ''' </summary>
    Private Sub FixuptblSummons(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSummon In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSummons", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSummon In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSummons", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' DLCredit fixup. It is separate from the credit submission handler, so each collection
    ''' records only its own items.
    ''' </summary>
    Private Sub FixuptblDLCredits(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCredit In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCredits", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLCredit In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Billing adjustment fixup, the last handler. Like the rest, it leaves the tracker untouched
    ''' when this debtor's tracking is off.
    ''' </summary>
    Private Sub FixuptblDebtorBillingAdjustments(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtorBillingAdjustment In e.NewItems
                item.tblDebtor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtorBillingAdjustment In e.OldItems
                If ReferenceEquals(item.tblDebtor, Me) Then
                    item.tblDebtor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class
End Namespace
