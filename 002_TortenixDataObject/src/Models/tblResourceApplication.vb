' Holds one resource-application record as a change-tracked data-contract entity: a Guid key,
' foreign-key values, payment amounts and text, and navigation references to fifteen related
' entity objects. Each scalar setter ignores unchanged values, passes the old value to the shared
' ObjectChangeTracker, and raises PropertyChanged through OnPropertyChanged, which marks the
' object Modified unless it is Added or Deleted. Foreign-key setters and navigation setters keep
' each other consistent. Changing a key drops a navigation whose key no longer matches. Assigning
' a navigation runs its Fixup method, which moves this object between the parents' child
' collections and copies the parent's key back. Deserialization callbacks suspend that
' relationship work until all members are read and then turn tracking on, and Clone relies on this
' by round-tripping the object through DataContractSerializer.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models

    ''' <summary>
    ''' The KnownType list names each related entity class reachable through the navigation
    ''' properties, so DataContractSerializer can read and write them inside this object's graph.
    ''' tblRemission appears once even though two navigations use it. IsReference:=True makes the
    ''' serializer write a shared object once and restore it as a shared reference, so parents and
    ''' children can point at each other without endless recursion.
    ''' </summary>
    <KnownType(GetType(tblBillingType))>
    <KnownType(GetType(tblDepartment))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblFunding))>
    <KnownType(GetType(tblPayslip))>
    <KnownType(GetType(tblResourceGroup))>
    <KnownType(GetType(tblResourceHireLoan))>
    <KnownType(GetType(tblSubsidy))>
    <KnownType(GetType(tblActivityRate))>
    <KnownType(GetType(tblInvoiceSet))>
    <KnownType(GetType(tblContact))>
    <KnownType(GetType(tblPupil))>
    <KnownType(GetType(tblDebtor))>
    <KnownType(GetType(tblRemission))>
    <DataContract(IsReference:=True)>
    <Serializable()>
    Public Class tblResourceApplication
        Implements IObjectWithChangeTracker
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Primary key value. EntityKey returns it directly, and the ResourceApplication setter
        ''' refuses changes while tracking is on unless the object is Added.
        ''' </summary>
        Private _resourceApplication As Guid
        ''' <summary>
        ''' Foreign-key values follow. The plain Guid ones read Guid.Empty until assigned, because a
        ''' Guid cannot be Nothing.
        ''' </summary>
        Private _pupilID As Guid
        Private _customerContactID As Guid
        Private _debtor As Guid
        Private _resourceGroup As Guid
        Private _activityRate As Guid
        Private _hireID As Guid
        ''' <summary>
        ''' These five keys are Nullable Guids, so they can hold no value at all. Their Fixup
        ''' methods reset them to Nothing when the matching navigation is cleared. The plain Guid
        ''' keys keep their last value instead.
        ''' </summary>
        Private _payerRemission As Guid?
        Private _remission As Guid?
        Private _subsidy As Guid?
        Private _invoiceID As Guid?
        Private _receiptID As Guid?
        ''' <summary>
        ''' Text fields. CustomerType and ChequeNo get fixed non-empty defaults in the constructor,
        ''' and the two notes fields start as empty strings.
        ''' </summary>
        Private _customerType As String
        Private _chequeNo As String
        Private _paymentNotes As String
        Private _applicationDate As DateTime
        Private _startDate As DateTime
        ''' <summary>
        ''' PaymentType is a Short code that nothing in this class interprets; it is stored, tracked
        ''' and serialized as given.
        ''' </summary>
        Private _paymentType As Short
        Private _printReceipt As Boolean
        ''' <summary>
        ''' Money values are Decimal, so sums stay exact in base ten. No member of this class
        ''' derives one amount from another; each is set independently.
        ''' </summary>
        Private _hireCost As Decimal
        Private _payerRemissionAmt As Decimal
        Private _remissionAmt As Decimal
        Private _siblingAmt As Decimal
        Private _siblingDiscountAmt As Decimal
        Private _subsidyAmt As Decimal
        ''' <summary>
        ''' The constructor does not assign ReceiptNo or ReceiptLineNo, so a newly constructed
        ''' object starts with 0 in both.
        ''' </summary>
        Private _receiptNo As Integer
        Private _receiptLineNo As Short
        Private _notes As String
        Private _billingType As Guid
        Private _invoiceSet As Guid
        Private _funding As Guid
        Private _department As Guid
        Private _paidValue As Decimal
        ''' <summary>
        ''' Navigation references to loaded related objects. Each one pairs with a foreign-key field
        ''' above, and the property setters and Fixup methods keep the pair in step.
        ''' </summary>
        Private _tblBillingType As tblBillingType
        Private _tblDepartment As tblDepartment
        Private _tblDLInvoice As tblDLInvoice
        Private _tblFunding As tblFunding
        Private _tblPayslip As tblPayslip
        Private _tblResourceGroup As tblResourceGroup
        Private _tblResourceHireLoan As tblResourceHireLoan
        Private _tblSubsidy As tblSubsidy
        Private _tblActivityRate As tblActivityRate
        Private _tblInvoiceSet As tblInvoiceSet
        Private _tblContact As tblContact
        Private _tblPupil As tblPupil
        Private _tblDebtor As tblDebtor
        ''' <summary>
        ''' Two references to the same tblRemission type. This one pairs with PayerRemission and
        ''' sits in the parent's tblResourceApplicationByPayerRemission collection. The next pairs
        ''' with Remission and sits in tblResourceApplicationByRemission.
        ''' </summary>
        Private _tblRemissionByPayerRemission As tblRemission
        Private _tblRemissionByRemission As tblRemission
        ''' <summary>
        ''' NonSerialized only affects formatters that read fields, such as binary serialization.
        ''' DataContractSerializer reads the ChangeTracker property instead, which is a DataMember,
        ''' so the tracker does travel through Clone.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. Setters and Fixup
        ''' methods test it to avoid relationship work on half-read objects. It is not a DataMember,
        ''' so it is never written out.
        ''' </summary>
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Defaults are assigned through the public setters, not the fields. Any value that differs
        ''' from its type's default therefore runs the full setter path: RecordOriginalValue,
        ''' OnPropertyChanged, and the first ChangeTracker access. Assignments equal to the default
        ''' are dropped by each setter's Equals check, such as Nothing to a Guid (Guid.Empty),
        ''' Nothing to a Nullable Guid, 0.0 to a Decimal, or False. DataContractSerializer does not
        ''' call this constructor, so cloned or received objects get values only from the serialized
        ''' data.
        ''' </summary>
        Public Sub New()
            ' Each new object gets its own random key. Because this goes through the
            ' ResourceApplication setter, this is where the ChangeTracker getter first runs and
            ' creates the tracker.
            ResourceApplication = Guid.NewGuid
            PupilID = Nothing
            CustomerContactID = Nothing
            Debtor = Nothing
            ResourceGroup = Nothing
            ActivityRate = Nothing
            HireID = Nothing
            PayerRemission = Nothing
            Remission = Nothing
            Subsidy = Nothing
            InvoiceID = Nothing
            ReceiptID = Nothing
            ' The setters compare with Object.Equals, under which Nothing and an empty string
            ' differ. So PaymentNotes = "" and Notes = "" below run their setters, just as these
            ' non-empty defaults do.
            CustomerType = "Z"
            ChequeNo = "0000000000"
            PaymentNotes = ""
            ' Now.Date is today's local date with a zero time part. Both dates differ from the
            ' DateTime default, so both setters run and notify.
            ApplicationDate = Now.Date
            StartDate = Now.Date
            PaymentType = 0
            PrintReceipt = False
            HireCost = 0.0
            PayerRemissionAmt = 0.0
            RemissionAmt = 0.0
            SiblingAmt = 0.0
            SiblingDiscountAmt = 0.0
            SubsidyAmt = 0.0
            Notes = ""
            BillingType = Nothing
            InvoiceSet = Nothing
            Funding = Nothing
            Department = Nothing
            PaidValue = 0.0

        End Sub

        ''' <summary>
        ''' PupilFirstName and the four text properties after it are plain auto-properties. They are
        ''' serialized, so Clone copies them, but they record no original value, raise no
        ''' PropertyChanged, and are absent from GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PupilFirstName As String

        <DataMember()>
        Public Property PupilLastName As String

        <DataMember()>
        Public Property PayerTuitionRemissionDsc As String

        <DataMember()>
        Public Property TuitionCalculationDsc As String

        <DataMember()>
        Public Property TuitionBillingNarrative As String

        ''' <summary>
        ''' Reads the key field directly rather than through the ResourceApplication getter; the
        ''' result is the same value.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _resourceApplication
        End Function

        ''' <summary>
        ''' Returns the same fixed label for every instance, whatever the object's data.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Resource Application"
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller may change it without affecting later calls.
        ''' It names the 32 tracked scalar properties in declaration order. The key
        ''' ResourceApplication, the navigation properties and the five untracked auto-properties
        ''' are not listed.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim l As New List(Of String)
            l.Add("PupilID")
            l.Add("CustomerContactID")
            l.Add("Debtor")
            l.Add("ResourceGroup")
            l.Add("ActivityRate")
            l.Add("HireID")
            l.Add("PayerRemission")
            l.Add("Remission")
            l.Add("Subsidy")
            l.Add("InvoiceID")
            l.Add("ReceiptID")
            l.Add("CustomerType")
            l.Add("ChequeNo")
            l.Add("PaymentNotes")
            l.Add("ApplicationDate")
            l.Add("StartDate")
            l.Add("PaymentType")
            l.Add("PrintReceipt")
            l.Add("HireCost")
            l.Add("PayerRemissionAmt")
            l.Add("RemissionAmt")
            l.Add("SiblingAmt")
            l.Add("SiblingDiscountAmt")
            l.Add("SubsidyAmt")
            l.Add("ReceiptNo")
            l.Add("ReceiptLineNo")
            l.Add("Notes")
            l.Add("BillingType")
            l.Add("InvoiceSet")
            l.Add("Funding")
            l.Add("Department")
            l.Add("PaidValue")
            Return l
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the class of the entity it points at. The name is
        ''' lowered first, so the match ignores case: "PupilID" becomes "pupilid" and returns
        ''' tblPupil. PayerRemission and Remission both return tblRemission. Any name not listed
        ''' returns Nothing, and a Nothing argument fails at ToLower with a NullReferenceException.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "billingtype"
                    Return GetType(tblBillingType)
                Case "department"
                    Return GetType(tblDepartment)
                Case "invoiceid"
                    Return GetType(tblDLInvoice)
                Case "funding"
                    Return GetType(tblFunding)
                Case "receiptid"
                    Return GetType(tblPayslip)
                Case "resourcegroup"
                    Return GetType(tblResourceGroup)
                Case "hireid"
                    Return GetType(tblResourceHireLoan)
                Case "subsidy"
                    Return GetType(tblSubsidy)
                Case "activityrate"
                    Return GetType(tblActivityRate)
                Case "invoiceset"
                    Return GetType(tblInvoiceSet)
                Case "customercontactid"
                    Return GetType(tblContact)
                Case "pupilid"
                    Return GetType(tblPupil)
                Case "debtor"
                    Return GetType(tblDebtor)
                Case "payerremission"
                    Return GetType(tblRemission)
                Case "remission"
                    Return GetType(tblRemission)
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Returns the fixed plural name used for this entity type.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblResourceApplications"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entType As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Copies the object by writing it to an in-memory stream with DataContractSerializer and
        ''' reading it back. The navigation properties are DataMembers, so the related objects this
        ''' instance references are serialized too; the copy gets its own instances of them, with
        ''' shared references preserved by IsReference. The copy's callbacks run, so it ends with
        ''' IsDeserializing False and tracking enabled. No Fixup or navigation clearing runs while
        ''' it is being read.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblResourceApplication))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds to the start of the written data; without this ReadObject would begin at
                ' the end of the stream and find nothing to read.
                stream.Position = 0
                ' The stream is disposed by Using after ReadObject has produced the copy, so the
                ' returned object does not depend on it.
                Return CType(serializer.ReadObject(stream), tblResourceApplication)
            End Using
        End Function

        <DataMember()>
        Public Property ResourceApplication As Guid
            Get
                Return _resourceApplication
            End Get
            Set(value As Guid)
                ' Equals here is the shared Object.Equals on boxed Guids, so it compares values.
                ' Assigning the current key does nothing and cannot throw.
                If Not Equals(_resourceApplication, value) Then
                    ' Key changes are allowed only when tracking is off or the object is still
                    ' Added, because a tracked existing record is identified by this value. Unlike
                    ' the other setters, this one records no original value.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ResourceApplication' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _resourceApplication = value
                    OnPropertyChanged("ResourceApplication")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PupilID As Guid
            Get
                Return _pupilID
            End Get
            Set(value As Guid)
                ' Every foreign-key setter follows the same steps: skip equal values, record the
                ' old key, drop a navigation whose key disagrees, then store and notify. Example:
                ' tblPupil holds a pupil whose PupilID is A, and B is assigned. tblPupil becomes
                ' Nothing, which runs FixuptblPupil and removes this object from that pupil's
                ' tblResourceApplications. PupilID still ends as B, because the plain-Guid Fixup
                ' does not reset keys.
                If Not Equals(_pupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    ' During deserialization the key and the navigation are read separately and in
                    ' either order. A navigation read before its key must not be cleared when the
                    ' key arrives, so the mismatch check is skipped.
                    If Not IsDeserializing Then
                        ' The check compares against the current navigation's own key. So when
                        ' FixuptblPupil copies tblPupil.PupilID into this property, the setter
                        ' never clears the navigation it is being synchronized with.
                        If Me.tblPupil IsNot Nothing AndAlso Not Equals(Me.tblPupil.PupilID, value) Then
                            Me.tblPupil = Nothing
                        End If
                    End If
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property CustomerContactID As Guid
            Get
                Return _customerContactID
            End Get
            Set(value As Guid)
                If Not Equals(_customerContactID, value) Then
                    ChangeTracker.RecordOriginalValue("CustomerContactID", _customerContactID)
                    If Not IsDeserializing Then
                        ' The contact navigation is matched on tblContact.ContactID, not on a
                        ' property named like this key.
                        If Me.tblContact IsNot Nothing AndAlso Not Equals(Me.tblContact.ContactID, value) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    _customerContactID = value
                    OnPropertyChanged("CustomerContactID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Debtor As Guid
            Get
                Return _debtor
            End Get
            Set(value As Guid)
                If Not Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    If Not IsDeserializing Then
                        ' The debtor navigation is matched on tblDebtor.Debtor. Equal keys leave
                        ' the loaded debtor in place.
                        If Me.tblDebtor IsNot Nothing AndAlso Not Equals(Me.tblDebtor.Debtor, value) Then
                            Me.tblDebtor = Nothing
                        End If
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ResourceGroup As Guid
            Get
                Return _resourceGroup
            End Get
            Set(value As Guid)
                If Not Equals(_resourceGroup, value) Then
                    ChangeTracker.RecordOriginalValue("ResourceGroup", _resourceGroup)
                    If Not IsDeserializing Then
                        ' A resource group whose ResourceGroup key differs is dropped here, and
                        ' its Fixup removes this object from that group's tblResourceApplications.
                        If Me.tblResourceGroup IsNot Nothing AndAlso Not Equals(Me.tblResourceGroup.ResourceGroup, value) Then
                            Me.tblResourceGroup = Nothing
                        End If
                    End If
                    _resourceGroup = value
                    OnPropertyChanged("ResourceGroup")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ActivityRate As Guid
            Get
                Return _activityRate
            End Get
            Set(value As Guid)
                If Not Equals(_activityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                    If Not IsDeserializing Then
                        ' A loaded activity rate is kept only while its ActivityRate key matches
                        ' the new value.
                        If Me.tblActivityRate IsNot Nothing AndAlso Not Equals(Me.tblActivityRate.ActivityRate, value) Then
                            Me.tblActivityRate = Nothing
                        End If
                    End If
                    _activityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property HireID As Guid
            Get
                Return _hireID
            End Get
            Set(value As Guid)
                If Not Equals(_hireID, value) Then
                    ChangeTracker.RecordOriginalValue("HireID", _hireID)
                    If Not IsDeserializing Then
                        ' Hire loans are matched on their HireID. A mismatch clears
                        ' tblResourceHireLoan and detaches this object from that loan's
                        ' collection.
                        If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Equals(Me.tblResourceHireLoan.HireID, value) Then
                            Me.tblResourceHireLoan = Nothing
                        End If
                    End If
                    _hireID = value
                    OnPropertyChanged("HireID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerRemission As Guid?
            Get
                Return _payerRemission
            End Get
            Set(value As Guid?)
                ' With Nullable keys, Object.Equals treats two empty values as equal and an empty
                ' value as different from any Guid. So Nothing to Nothing is ignored, while
                ' Nothing to a Guid or back runs the setter.
                If Not Equals(_payerRemission, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                    If Not IsDeserializing Then
                        If tblRemissionByPayerRemission IsNot Nothing AndAlso Not Equals(tblRemissionByPayerRemission.Remission, value) Then
                            tblRemissionByPayerRemission = Nothing
                        End If
                    End If
                    _payerRemission = value
                    OnPropertyChanged("PayerRemission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Remission As Guid?
            Get
                Return _remission
            End Get
            Set(value As Guid?)
                ' Pairs only with tblRemissionByRemission. Changing Remission never touches the
                ' payer-role navigation, even when both hold the same remission object.
                If Not Equals(_remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    If Not IsDeserializing Then
                        If tblRemissionByRemission IsNot Nothing AndAlso Not Equals(tblRemissionByRemission.Remission, value) Then
                            tblRemissionByRemission = Nothing
                        End If
                    End If
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Subsidy As Guid?
            Get
                Return _subsidy
            End Get
            Set(value As Guid?)
                If Not Equals(_subsidy, value) Then
                    ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                    If Not IsDeserializing Then
                        ' Worked example for the Nullable keys: tblSubsidy is loaded for subsidy
                        ' A, and C is assigned. Clearing tblSubsidy runs FixuptblSubsidy with
                        ' skipKeys False, which sets Subsidy to Nothing and re-enters this setter
                        ' before the outer call stores C. Listeners see two Subsidy notifications,
                        ' first for Nothing and then for C, and the old value A is passed to
                        ' RecordOriginalValue twice.
                        If Me.tblSubsidy IsNot Nothing AndAlso Not Equals(Me.tblSubsidy.Subsidy, value) Then
                            Me.tblSubsidy = Nothing
                        End If
                    End If
                    _subsidy = value
                    OnPropertyChanged("Subsidy")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property InvoiceID As Guid?
            Get
                Return _invoiceID
            End Get
            Set(value As Guid?)
                If Not Equals(_invoiceID, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceID", _invoiceID)
                    If Not IsDeserializing Then
                        ' The invoice navigation is matched on tblDLInvoice.TransID. Clearing it
                        ' re-enters this setter through FixuptblDLInvoice, as described for
                        ' Subsidy.
                        If Me.tblDLInvoice IsNot Nothing AndAlso Not Equals(Me.tblDLInvoice.TransID, value) Then
                            Me.tblDLInvoice = Nothing
                        End If
                    End If
                    _invoiceID = value
                    OnPropertyChanged("InvoiceID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ReceiptID As Guid?
            Get
                Return _receiptID
            End Get
            Set(value As Guid?)
                If Not Equals(_receiptID, value) Then
                    ChangeTracker.RecordOriginalValue("ReceiptID", _receiptID)
                    If Not IsDeserializing Then
                        ' The receipt key is matched on tblPayslip.TransID. The same nested reset
                        ' to Nothing happens when the payslip is cleared.
                        If Me.tblPayslip IsNot Nothing AndAlso Not Equals(Me.tblPayslip.TransID, value) Then
                            Me.tblPayslip = Nothing
                        End If
                    End If
                    _receiptID = value
                    OnPropertyChanged("ReceiptID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property CustomerType As String
            Get
                Return _customerType
            End Get
            Set(value As String)
                ' The plain value setters from here on have no navigation to keep in step. They
                ' skip equal values, record the old value, and notify through OnPropertyChanged.
                If Not Equals(_customerType, value) Then
                    ChangeTracker.RecordOriginalValue("CustomerType", _customerType)
                    _customerType = value
                    OnPropertyChanged("CustomerType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ChequeNo As String
            Get
                Return _chequeNo
            End Get
            Set(value As String)
                If Not Equals(_chequeNo, value) Then
                    ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                    _chequeNo = value
                    OnPropertyChanged("ChequeNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PaymentNotes As String
            Get
                Return _paymentNotes
            End Get
            Set(value As String)
                If Not Equals(_paymentNotes, value) Then
                    ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                    _paymentNotes = value
                    OnPropertyChanged("PaymentNotes")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ApplicationDate As DateTime
            Get
                Return _applicationDate
            End Get
            Set(value As DateTime)
                ' DateTime equality compares ticks only. An assignment with the same ticks but a
                ' different Kind counts as equal and is ignored, so the stored Kind stays as it
                ' was.
                If Not Equals(_applicationDate, value) Then
                    ChangeTracker.RecordOriginalValue("ApplicationDate", _applicationDate)
                    _applicationDate = value
                    OnPropertyChanged("ApplicationDate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property StartDate As DateTime
            Get
                Return _startDate
            End Get
            Set(value As DateTime)
                If Not Equals(_startDate, value) Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PaymentType As Short
            Get
                Return _paymentType
            End Get
            Set(value As Short)
                If Not Equals(_paymentType, value) Then
                    ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                    _paymentType = value
                    OnPropertyChanged("PaymentType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PrintReceipt As Boolean
            Get
                Return _printReceipt
            End Get
            Set(value As Boolean)
                If Not Equals(_printReceipt, value) Then
                    ChangeTracker.RecordOriginalValue("PrintReceipt", _printReceipt)
                    _printReceipt = value
                    OnPropertyChanged("PrintReceipt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property HireCost As Decimal
            Get
                Return _hireCost
            End Get
            Set(value As Decimal)
                ' Decimal equality ignores scale, so 1.0 and 1.00 are the same value here. Such an
                ' assignment is skipped and the stored scale is kept.
                If Not Equals(_hireCost, value) Then
                    ChangeTracker.RecordOriginalValue("HireCost", _hireCost)
                    _hireCost = value
                    OnPropertyChanged("HireCost")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PayerRemissionAmt As Decimal
            Get
                Return _payerRemissionAmt
            End Get
            Set(value As Decimal)
                If Not Equals(_payerRemissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                    _payerRemissionAmt = value
                    OnPropertyChanged("PayerRemissionAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property RemissionAmt As Decimal
            Get
                Return _remissionAmt
            End Get
            Set(value As Decimal)
                If Not Equals(_remissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                    _remissionAmt = value
                    OnPropertyChanged("RemissionAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SiblingAmt As Decimal
            Get
                Return _siblingAmt
            End Get
            Set(value As Decimal)
                If Not Equals(_siblingAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SiblingAmt", _siblingAmt)
                    _siblingAmt = value
                    OnPropertyChanged("SiblingAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SiblingDiscountAmt As Decimal
            Get
                Return _siblingDiscountAmt
            End Get
            Set(value As Decimal)
                If Not Equals(_siblingDiscountAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                    _siblingDiscountAmt = value
                    OnPropertyChanged("SiblingDiscountAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SubsidyAmt As Decimal
            Get
                Return _subsidyAmt
            End Get
            Set(value As Decimal)
                If Not Equals(_subsidyAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyAmt", _subsidyAmt)
                    _subsidyAmt = value
                    OnPropertyChanged("SubsidyAmt")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ReceiptNo As Integer
            Get
                Return _receiptNo
            End Get
            Set(value As Integer)
                If Not Equals(_receiptNo, value) Then
                    ChangeTracker.RecordOriginalValue("ReceiptNo", _receiptNo)
                    _receiptNo = value
                    OnPropertyChanged("ReceiptNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ReceiptLineNo As Short
            Get
                Return _receiptLineNo
            End Get
            Set(value As Short)
                If Not Equals(_receiptLineNo, value) Then
                    ChangeTracker.RecordOriginalValue("ReceiptLineNo", _receiptLineNo)
                    _receiptLineNo = value
                    OnPropertyChanged("ReceiptLineNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Notes As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property BillingType As Guid
            Get
                Return _billingType
            End Get
            Set(value As Guid)
                ' BillingType, InvoiceSet, Funding and Department are plain Guids like PupilID.
                ' Clearing their navigation leaves the key as it was.
                If Not Equals(_billingType, value) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    If Not IsDeserializing Then
                        If Me.tblBillingType IsNot Nothing AndAlso Not Equals(Me.tblBillingType.BillingType, value) Then
                            Me.tblBillingType = Nothing
                        End If
                    End If
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property InvoiceSet As Guid
            Get
                Return _invoiceSet
            End Get
            Set(value As Guid)
                If Not Equals(_invoiceSet, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceSet", _invoiceSet)
                    If Not IsDeserializing Then
                        ' The invoice set is matched on its InvoiceSetId property.
                        If Me.tblInvoiceSet IsNot Nothing AndAlso Not Equals(Me.tblInvoiceSet.InvoiceSetId, value) Then
                            Me.tblInvoiceSet = Nothing
                        End If
                    End If
                    _invoiceSet = value
                    OnPropertyChanged("InvoiceSet")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Funding As Guid
            Get
                Return _funding
            End Get
            Set(value As Guid)
                If Not Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        If Me.tblFunding IsNot Nothing AndAlso Not Equals(Me.tblFunding.Funding, value) Then
                            Me.tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Department As Guid
            Get
                Return _department
            End Get
            Set(value As Guid)
                If Not Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        If Me.tblDepartment IsNot Nothing AndAlso Not Equals(Me.tblDepartment.Department, value) Then
                            Me.tblDepartment = Nothing
                        End If
                    End If
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property PaidValue As Decimal
            Get
                Return _paidValue
            End Get
            Set(value As Decimal)
                If Not Equals(_paidValue, value) Then
                    ChangeTracker.RecordOriginalValue("PaidValue", _paidValue)
                    _paidValue = value
                    OnPropertyChanged("PaidValue")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblBillingType As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(value As tblBillingType)
                ' Navigation setters compare by reference, so assigning a different object with
                ' the same key still counts as a change. OnNavigationPropertyChanged leaves the
                ' tracking state alone, but the key copy inside the Fixup can still mark the
                ' object Modified through the key's own setter.
                If _tblBillingType IsNot value Then
                    Dim previousValue As tblBillingType = _tblBillingType
                    _tblBillingType = value
                    ' Order matters here. The field must already hold the new value, because the
                    ' Fixup reads the new parent through the property and gets the old one only
                    ' from previousValue.
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDepartment As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(value As tblDepartment)
                If _tblDepartment IsNot value Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDLInvoice As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(value As tblDLInvoice)
                ' Clearing this navigation also clears InvoiceID, because FixuptblDLInvoice resets
                ' the nullable key when the new value is Nothing.
                If _tblDLInvoice IsNot value Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    FixuptblDLInvoice(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblFunding As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(value As tblFunding)
                If _tblFunding IsNot value Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblPayslip As tblPayslip
            Get
                Return _tblPayslip
            End Get
            Set(value As tblPayslip)
                ' Assigning a payslip fills ReceiptID from its TransID. Assigning Nothing resets
                ' ReceiptID to Nothing.
                If _tblPayslip IsNot value Then
                    Dim previousValue As tblPayslip = _tblPayslip
                    _tblPayslip = value
                    FixuptblPayslip(previousValue)
                    OnNavigationPropertyChanged("tblPayslip")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblResourceGroup As tblResourceGroup
            Get
                Return _tblResourceGroup
            End Get
            Set(value As tblResourceGroup)
                If _tblResourceGroup IsNot value Then
                    Dim previousValue As tblResourceGroup = _tblResourceGroup
                    _tblResourceGroup = value
                    FixuptblResourceGroup(previousValue)
                    OnNavigationPropertyChanged("tblResourceGroup")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblResourceHireLoan As tblResourceHireLoan
            Get
                Return _tblResourceHireLoan
            End Get
            Set(value As tblResourceHireLoan)
                If _tblResourceHireLoan IsNot value Then
                    Dim previousValue As tblResourceHireLoan = _tblResourceHireLoan
                    _tblResourceHireLoan = value
                    FixuptblResourceHireLoan(previousValue)
                    OnNavigationPropertyChanged("tblResourceHireLoan")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblSubsidy As tblSubsidy
            Get
                Return _tblSubsidy
            End Get
            Set(value As tblSubsidy)
                If _tblSubsidy IsNot value Then
                    Dim previousValue As tblSubsidy = _tblSubsidy
                    _tblSubsidy = value
                    FixuptblSubsidy(previousValue)
                    OnNavigationPropertyChanged("tblSubsidy")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblActivityRate As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                If _tblActivityRate IsNot value Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblInvoiceSet As tblInvoiceSet
            Get
                Return _tblInvoiceSet
            End Get
            Set(value As tblInvoiceSet)
                If _tblInvoiceSet IsNot value Then
                    Dim previousValue As tblInvoiceSet = _tblInvoiceSet
                    _tblInvoiceSet = value
                    FixuptblInvoiceSet(previousValue)
                    OnNavigationPropertyChanged("tblInvoiceSet")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblContact As tblContact
            Get
                Return _tblContact
            End Get
            Set(value As tblContact)
                If _tblContact IsNot value Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblPupil As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(value As tblPupil)
                ' Clearing tblPupil leaves PupilID unchanged; only the pupil's collection loses
                ' this object.
                If _tblPupil IsNot value Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblDebtor As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                If _tblDebtor IsNot value Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblRemissionByPayerRemission As tblRemission
            Get
                Return _tblRemissionByPayerRemission
            End Get
            Set(value As tblRemission)
                ' Assigning a remission here also fills PayerRemission from that remission's
                ' Remission key, through FixuptblRemissionByPayerRemission.
                If _tblRemissionByPayerRemission IsNot value Then
                    Dim previousValue As tblRemission = _tblRemissionByPayerRemission
                    _tblRemissionByPayerRemission = value
                    FixuptblRemissionByPayerRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByPayerRemission")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblRemissionByRemission As tblRemission
            Get
                Return _tblRemissionByRemission
            End Get
            Set(value As tblRemission)
                If _tblRemissionByRemission IsNot value Then
                    Dim previousValue As tblRemission = _tblRemissionByRemission
                    _tblRemissionByRemission = value
                    FixuptblRemissionByRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByRemission")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Moves the object to Modified unless it is Added, which must stay an insert, or Deleted,
        ''' which must stay a delete. Example: an Unchanged record whose HireCost is edited becomes
        ''' Modified, while an Added one stays Added. The event is raised after the state change, so
        ''' handlers already see the new state. An override that does not call this base version
        ''' loses both the state change and the event.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event without touching the tracking state, so a reference change alone does
        ''' not mark the object Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, so outside code can subscribe only through the INotifyPropertyChanged
        ''' interface. RaiseEvent does nothing when no handler is attached.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Creates a tracker on first read, so this property never returns Nothing and needs no
        ''' separate setup step. As a DataMember, the tracker is serialized with the object,
        ''' including its state and recorded original values.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    ' The handler is attached when the tracker is created, so every move to
                    ' Deleted clears the navigations.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The old tracker is unhooked first so it no longer calls back into this object.
                ' Otherwise a replaced tracker could still clear this object's navigations when
                ' its own state changes.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                ' Assigning Nothing is allowed; the next read then creates a fresh tracker.
                ' DataContractSerializer also assigns the tracker through this setter, which is
                ' how a deserialized tracker gets its handler.
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Runs when the tracker announces a state change. When the new state is Deleted, this
        ''' object is detached from every parent, so a deleted record no longer appears in the
        ''' parents' collections.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Derived classes can read this flag, but only the two serialization callbacks below set
        ''' it.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Runs before any member is read, so every setter and Fixup the serializer triggers sees
        ''' IsDeserializing True.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Runs after all members are read. Fixups resume for later changes, and tracking is turned
        ''' on for every deserialized instance, so from then on changing ResourceApplication throws
        ''' unless the object is Added. If no tracker was serialized, the ChangeTracker getter
        ''' creates one here.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Sets all fifteen navigations to Nothing through their setters, so each Fixup removes
        ''' this object from the old parent's collection. Navigations that are already Nothing are
        ''' skipped by the setters' reference check. The five nullable keys (InvoiceID, ReceiptID,
        ''' Subsidy, PayerRemission, Remission) are reset to Nothing along the way, while the ten
        ''' plain Guid keys keep their values.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblBillingType = Nothing
            Me.tblDepartment = Nothing
            Me.tblDLInvoice = Nothing
            Me.tblFunding = Nothing
            Me.tblPayslip = Nothing
            Me.tblResourceGroup = Nothing
            Me.tblResourceHireLoan = Nothing
            Me.tblSubsidy = Nothing
            Me.tblActivityRate = Nothing
            Me.tblInvoiceSet = Nothing
            Me.tblContact = Nothing
            Me.tblPupil = Nothing
            Me.tblDebtor = Nothing
            tblRemissionByPayerRemission = Nothing
            tblRemissionByRemission = Nothing
        End Sub

        ''' <summary>
        ''' Brings both sides of the billing-type relationship in line after tblBillingType changes,
        ''' then updates tracking. Nothing happens while deserializing. The old parent loses this
        ''' object, the new parent gains it once, and BillingType is copied from the new parent. A
        ''' cleared navigation leaves BillingType as it was.
        ''' </summary>
        Private Sub FixuptblBillingType(previousValue As tblBillingType)
            If IsDeserializing Then
                Return
            End If
            ' Contains is tested first, so nothing is removed when the old parent's collection no
            ' longer holds this object.
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblBillingType IsNot Nothing Then
                ' The Contains test keeps this object from appearing twice in the new parent's
                ' collection when it is already there.
                If Not Me.tblBillingType.tblResourceApplications.Contains(Me) Then
                    Me.tblBillingType.tblResourceApplications.Add(Me)
                End If
                ' This goes through the BillingType setter. Because the navigation's key equals
                ' the new value, that setter's mismatch check keeps the navigation; it still
                ' records the old key and can mark the object Modified.
                BillingType = Me.tblBillingType.BillingType
            End If
            ' Original-value bookkeeping runs only with tracking on. Example: changing the
            ' navigation from A to B records A under "tblBillingType". Changing back to A finds
            ' that the recorded A is the current object and removes the entry, so a round trip
            ' leaves no pending navigation change.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType Then
                    ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                ' A parent reached through a tracked child is put under tracking too, so later
                ' edits to it are recorded.
                If Me.tblBillingType IsNot Nothing AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblBillingType)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, copying the key from tblDepartment.Department.
        ''' </summary>
        Private Sub FixuptblDepartment(previousValue As tblDepartment)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblDepartment IsNot Nothing Then
                If Not Me.tblDepartment.tblResourceApplications.Contains(Me) Then
                    Me.tblDepartment.tblResourceApplications.Add(Me)
                End If
                Department = Me.tblDepartment.Department
            End If
            ' The tracking step also runs when the navigation was cleared, so a department that
            ' was removed is recorded as an original value as well.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblDepartment)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Differs from the plain-Guid Fixups in the ElseIf branch. When the invoice is cleared and
        ''' skipKeys keeps its default False, InvoiceID is reset to Nothing too, so the key no
        ''' longer points at the detached invoice.
        ''' </summary>
        Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblDLInvoice IsNot Nothing Then
                If Not Me.tblDLInvoice.tblResourceApplications.Contains(Me) Then
                    Me.tblDLInvoice.tblResourceApplications.Add(Me)
                End If
                InvoiceID = Me.tblDLInvoice.TransID
            ElseIf Not skipKeys Then
                ' This nested assignment re-enters the InvoiceID setter. That setter records the
                ' old key and raises PropertyChanged for InvoiceID before this method's tracking
                ' steps run.
                InvoiceID = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Is compares references, so only the same invoice object, not another one with an
                ' equal key, cancels the recorded change.
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblDLInvoice)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, copying the key from tblFunding.Funding. A cleared
        ''' funding leaves Funding unchanged.
        ''' </summary>
        Private Sub FixuptblFunding(previousValue As tblFunding)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblFunding IsNot Nothing Then
                If Not Me.tblFunding.tblResourceApplications.Contains(Me) Then
                    Me.tblFunding.tblResourceApplications.Add(Me)
                End If
                Funding = Me.tblFunding.Funding
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                    ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                ' StartTracking is called only for a funding parent that is not tracking yet and
                ' is skipped for one that already is.
                If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblFunding)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works like FixuptblDLInvoice, for ReceiptID taken from tblPayslip.TransID.
        ''' </summary>
        Private Sub FixuptblPayslip(previousValue As tblPayslip, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblPayslip IsNot Nothing Then
                If Not Me.tblPayslip.tblResourceApplications.Contains(Me) Then
                    Me.tblPayslip.tblResourceApplications.Add(Me)
                End If
                ReceiptID = Me.tblPayslip.TransID
            ElseIf Not skipKeys Then
                ' ReceiptID is reset before the tracking steps below, so the key change is
                ' recorded before the navigation change.
                ReceiptID = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPayslip") AndAlso ChangeTracker.OriginalValues("tblPayslip") Is Me.tblPayslip Then
                    ChangeTracker.OriginalValues.Remove("tblPayslip")
                Else
                    ChangeTracker.RecordOriginalValue("tblPayslip", previousValue)
                End If
                If Me.tblPayslip IsNot Nothing AndAlso Not Me.tblPayslip.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblPayslip)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, copying the key from tblResourceGroup.ResourceGroup.
        ''' </summary>
        Private Sub FixuptblResourceGroup(previousValue As tblResourceGroup)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblResourceGroup IsNot Nothing Then
                If Not Me.tblResourceGroup.tblResourceApplications.Contains(Me) Then
                    Me.tblResourceGroup.tblResourceApplications.Add(Me)
                End If
                ResourceGroup = Me.tblResourceGroup.ResourceGroup
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblResourceGroup") AndAlso ChangeTracker.OriginalValues("tblResourceGroup") Is Me.tblResourceGroup Then
                    ChangeTracker.OriginalValues.Remove("tblResourceGroup")
                Else
                    ChangeTracker.RecordOriginalValue("tblResourceGroup", previousValue)
                End If
                If Me.tblResourceGroup IsNot Nothing AndAlso Not Me.tblResourceGroup.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblResourceGroup)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, copying HireID from the hire loan. A cleared loan
        ''' leaves HireID unchanged.
        ''' </summary>
        Private Sub FixuptblResourceHireLoan(previousValue As tblResourceHireLoan)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblResourceHireLoan IsNot Nothing Then
                If Not Me.tblResourceHireLoan.tblResourceApplications.Contains(Me) Then
                    Me.tblResourceHireLoan.tblResourceApplications.Add(Me)
                End If
                HireID = Me.tblResourceHireLoan.HireID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoan") AndAlso ChangeTracker.OriginalValues("tblResourceHireLoan") Is Me.tblResourceHireLoan Then
                    ChangeTracker.OriginalValues.Remove("tblResourceHireLoan")
                Else
                    ChangeTracker.RecordOriginalValue("tblResourceHireLoan", previousValue)
                End If
                If Me.tblResourceHireLoan IsNot Nothing AndAlso Not Me.tblResourceHireLoan.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblResourceHireLoan)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works like FixuptblDLInvoice, for the Subsidy key. With skipKeys False, clearing the
        ''' navigation sets Subsidy to Nothing.
        ''' </summary>
        Private Sub FixuptblSubsidy(previousValue As tblSubsidy, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblSubsidy IsNot Nothing Then
                If Not Me.tblSubsidy.tblResourceApplications.Contains(Me) Then
                    Me.tblSubsidy.tblResourceApplications.Add(Me)
                End If
                ' Example: assigning a subsidy whose key is S sets Subsidy to S. If Subsidy was
                ' already S, the Subsidy setter exits at its Equals check and records nothing for
                ' the key.
                Subsidy = Me.tblSubsidy.Subsidy
            ElseIf Not skipKeys Then
                Subsidy = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSubsidy") AndAlso ChangeTracker.OriginalValues("tblSubsidy") Is Me.tblSubsidy Then
                    ChangeTracker.OriginalValues.Remove("tblSubsidy")
                Else
                    ChangeTracker.RecordOriginalValue("tblSubsidy", previousValue)
                End If
                If Me.tblSubsidy IsNot Nothing AndAlso Not Me.tblSubsidy.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblSubsidy)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, copying the key from tblActivityRate.ActivityRate.
        ''' </summary>
        Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblActivityRate IsNot Nothing Then
                If Not Me.tblActivityRate.tblResourceApplications.Contains(Me) Then
                    Me.tblActivityRate.tblResourceApplications.Add(Me)
                End If
                ' The key is copied only when a rate is present. There is no ElseIf branch here,
                ' so clearing tblActivityRate keeps the old ActivityRate.
                ActivityRate = Me.tblActivityRate.ActivityRate
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblActivityRate)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType. The key comes from the set's InvoiceSetId property
        ''' and is stored in InvoiceSet.
        ''' </summary>
        Private Sub FixuptblInvoiceSet(previousValue As tblInvoiceSet)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblInvoiceSet IsNot Nothing Then
                If Not Me.tblInvoiceSet.tblResourceApplications.Contains(Me) Then
                    Me.tblInvoiceSet.tblResourceApplications.Add(Me)
                End If
                InvoiceSet = Me.tblInvoiceSet.InvoiceSetId
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") AndAlso ChangeTracker.OriginalValues("tblInvoiceSet") Is Me.tblInvoiceSet Then
                    ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
                Else
                    ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
                End If
                If Me.tblInvoiceSet IsNot Nothing AndAlso Not Me.tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblInvoiceSet)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, for the contact relationship.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblContact IsNot Nothing Then
                If Not Me.tblContact.tblResourceApplications.Contains(Me) Then
                    Me.tblContact.tblResourceApplications.Add(Me)
                End If
                ' CustomerContactID takes the contact's ContactID.
                CustomerContactID = Me.tblContact.ContactID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblContact)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, for the pupil relationship.
        ''' </summary>
        Private Sub FixuptblPupil(previousValue As tblPupil)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblPupil IsNot Nothing Then
                If Not Me.tblPupil.tblResourceApplications.Contains(Me) Then
                    Me.tblPupil.tblResourceApplications.Add(Me)
                End If
                ' If PupilID already equals the pupil's key, the PupilID setter exits at its
                ' Equals check, so no original value is recorded and the state is not touched.
                PupilID = Me.tblPupil.PupilID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                    ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblPupil)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblBillingType, for the debtor relationship.
        ''' </summary>
        Private Sub FixuptblDebtor(previousValue As tblDebtor)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplications.Contains(Me) Then
                previousValue.tblResourceApplications.Remove(Me)
            End If
            If Me.tblDebtor IsNot Nothing Then
                If Not Me.tblDebtor.tblResourceApplications.Contains(Me) Then
                    Me.tblDebtor.tblResourceApplications.Add(Me)
                End If
                ' Debtor takes the debtor's own Debtor key; clearing tblDebtor leaves it
                ' unchanged.
                Debtor = Me.tblDebtor.Debtor
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(Me.tblDebtor)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Uses the parent's tblResourceApplicationByPayerRemission collection rather than
        ''' tblResourceApplications, because tblRemission keeps a separate collection for each role.
        ''' A remission assigned to both navigations lists this object in both collections.
        ''' </summary>
        Private Sub FixuptblRemissionByPayerRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplicationByPayerRemission.Contains(Me) Then
                previousValue.tblResourceApplicationByPayerRemission.Remove(Me)
            End If
            If tblRemissionByPayerRemission IsNot Nothing Then
                If Not tblRemissionByPayerRemission.tblResourceApplicationByPayerRemission.Contains(Me) Then
                    tblRemissionByPayerRemission.tblResourceApplicationByPayerRemission.Add(Me)
                End If
                ' Copies the remission's Remission key into PayerRemission, re-entering that
                ' setter, which keeps this navigation because the keys now agree.
                PayerRemission = tblRemissionByPayerRemission.Remission
            ElseIf Not skipKeys Then
                PayerRemission = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Tracking entries are kept under the navigation's own name, so the payer-role and
                ' plain-role remission changes are recorded separately.
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByPayerRemission") Is tblRemissionByPayerRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemission", previousValue)
                End If
                If tblRemissionByPayerRemission IsNot Nothing AndAlso Not tblRemissionByPayerRemission.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(tblRemissionByPayerRemission)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the payer version for the Remission role, using
        ''' tblResourceApplicationByRemission and the Remission key. With skipKeys False, clearing
        ''' the navigation resets Remission to Nothing.
        ''' </summary>
        Private Sub FixuptblRemissionByRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblResourceApplicationByRemission.Contains(Me) Then
                previousValue.tblResourceApplicationByRemission.Remove(Me)
            End If
            If tblRemissionByRemission IsNot Nothing Then
                If Not tblRemissionByRemission.tblResourceApplicationByRemission.Contains(Me) Then
                    tblRemissionByRemission.tblResourceApplicationByRemission.Add(Me)
                End If
                ' Copies the remission's key into Remission. PayerRemission is left alone even
                ' when the same remission fills both roles.
                Remission = tblRemissionByRemission.Remission
            ElseIf Not skipKeys Then
                Remission = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Only a return to the very remission object recorded as original cancels the
                ' entry; any other remission is recorded as a change.
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByRemission") Is tblRemissionByRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByRemission", previousValue)
                End If
                If tblRemissionByRemission IsNot Nothing AndAlso Not tblRemissionByRemission.ChangeTracker.ChangeTrackingEnabled Then
                    ObjectWithChangeTrackerExtensions.StartTracking(tblRemissionByRemission)
                End If
            End If
        End Sub

    End Class

End Namespace
