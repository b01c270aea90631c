' Defines a change-tracked, data-contract-serializable entity for a pupil tuition credit. It holds
' a Guid key, a set of foreign-key scalars, and one navigation reference per foreign key. Every
' scalar setter records its old value with the ChangeTracker and raises PropertyChanged. A
' foreign-key setter also drops a navigation object whose key no longer matches. A navigation
' setter runs a Fixup routine, which moves this entity between the parents' tblPupilTuitionCredits
' collections, copies the parent's key into the scalar, and records the old reference. While
' IsDeserializing is set, both kinds of syncing are skipped.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference lets an entity that appears more than once in a serialized graph be written once
    ''' and shared on read. The KnownType list names every navigation type, so the serializer
    ''' accepts those types inside a graph rooted at this class.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblBillingType))>
    <KnownType(GetType(tblDepartment))>
    <KnownType(GetType(tblDLInvoice))>
    <KnownType(GetType(tblFunding))>
    <KnownType(GetType(tblLedgerCode))>
    <KnownType(GetType(tblPayslipLine))>
    <KnownType(GetType(tblActivityRate))>
    <KnownType(GetType(tblPupil))>
    <KnownType(GetType(tblDebtor))>
    Public Class tblPupilTuitionCredit
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Each assignment goes through its property setter, so the first one lazily creates the
        ''' ChangeTracker. Assignments equal to the field's default change nothing, because the
        ''' setters skip equal values. For example, Nothing on a Guid property is Guid.Empty, and
        ''' Duration, PeriodYear, PaymentType and TotalPaid are already zero. The key, DateCreated
        ''' and the two strings do differ from their defaults, so they record and notify.
        ''' </summary>
        Public Sub New()
            ' A fresh Guid differs from the empty default, so the key setter's tracking check runs
            ' here. It throws only if tracking is already enabled and the state is not Added.
            PupilTuitionCredit = System.Guid.NewGuid()
            Debtor = Nothing
            Pupil = Nothing
            ' Invoice is the only nullable foreign key, so Nothing here stays null rather than
            ' becoming Guid.Empty.
            Invoice = Nothing
            ReceiptLine = Nothing
            ActivityRate = Nothing
            BillingType = Nothing
            LedgerCode = Nothing
            Duration = 0
            PeriodYear = 0
            ' DateCreated takes the local clock time at construction, not at save. A deserialized
            ' copy takes whatever value was serialized instead.
            DateCreated = DateTime.Now
            Department = Nothing
            Funding = Nothing
            PaymentType = 0
            ' The two string fields start non-Nothing. Code that reads them on a new instance gets
            ' a string rather than Nothing.
            PaymentNotes = ""
            ChequeNo = ""
            TotalPaid = Decimal.Zero
        End Sub

#Region "IObjectWithChangeTracker Members"

        ''' <summary>
        ''' The identity the change-tracking framework uses for this entity is the
        ''' PupilTuitionCredit Guid, read straight from its backing field.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _pupilTuitionCredit
        End Function

        ''' <summary>
        ''' Returns a fixed display label for the record type, not a per-instance key.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Pupil Tuition Credit"
        End Function

        ''' <summary>
        ''' Lists the sixteen scalar properties other than the key that callers treat as bindable.
        ''' The key and the navigation properties are left out. A property added to the class is not
        ''' bound until its name is added here.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("Debtor")
            properties.Add("Pupil")
            properties.Add("Invoice")
            properties.Add("ReceiptLine")
            properties.Add("ActivityRate")
            properties.Add("BillingType")
            properties.Add("LedgerCode")
            properties.Add("Duration")
            properties.Add("PeriodYear")
            properties.Add("DateCreated")
            properties.Add("Department")
            properties.Add("Funding")
            properties.Add("PaymentNotes")
            properties.Add("ChequeNo")
            properties.Add("PaymentType")
            properties.Add("TotalPaid")
            Return properties
        End Function

        ''' <summary>
        ''' Maps a foreign-key scalar name to the type of its parent entity. The match ignores case
        ''' because the name is lowered first, so "Debtor" and "DEBTOR" both give tblDebtor. A
        ''' Nothing argument raises a NullReferenceException at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "billingtype"
                    Return GetType(tblBillingType)
                Case "department"
                    Return GetType(tblDepartment)
                Case "invoice"
                    Return GetType(tblDLInvoice)
                Case "funding"
                    Return GetType(tblFunding)
                Case "ledgercode"
                    Return GetType(tblLedgerCode)
                ' The ReceiptLine key points at a tblPayslipLine row, matching the fixup that
                ' copies TransLineId into ReceiptLine.
                Case "receiptline"
                    Return GetType(tblPayslipLine)
                Case "activityrate"
                    Return GetType(tblActivityRate)
                Case "pupil"
                    Return GetType(tblPupil)
                Case "debtor"
                    Return GetType(tblDebtor)
            End Select
            ' Any name outside the nine foreign keys, including the key and plain fields such as
            ' Duration, falls through to Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' This name matches the collection property each parent exposes and that the Fixup
        ''' routines add to and remove from.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPupilTuitionCredits"
        End Function

        ''' <summary>
        ''' This entity holds no child collections, so it reports False for every entity passed in.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Returns False for every entity, for the same reason as AddEntityToCollection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As System.Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object to a memory stream with a
        ''' DataContractSerializer and reading it back. Navigation properties and the ChangeTracker
        ''' are data members, so related entities reachable from here are copied as well. The read
        ''' runs OnDeserialized on the copy, which turns change tracking on there.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblPupilTuitionCredit))
            Using stream As New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' WriteObject leaves the stream positioned at its end. Without rewinding,
                ' ReadObject would find no data to read.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblPupilTuitionCredit)
            End Using
        End Function

#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' A unique identifier for the tuition credit record
        ''' </summary>
        <DataMember()>
        Public Property PupilTuitionCredit() As System.Guid
            Get
                Return _pupilTuitionCredit
            End Get
            Set(ByVal value As System.Guid)
                ' Object.Equals boxes both Guids and compares their values, so reassigning the
                ' current key is a no-op and never throws.
                If Not Object.Equals(_pupilTuitionCredit, value) Then
                    ' The key may change only while tracking is off or the entity is still Added.
                    ' Changing it on a tracked, persisted entity would break the identity that
                    ' EntityKey reports.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'PupilTuitionCredit' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _pupilTuitionCredit = value
                    OnPropertyChanged("PupilTuitionCredit")
                End If
            End Set
        End Property
        Private _pupilTuitionCredit As System.Guid

        ''' <summary>
        ''' The debtor this credit is associated with
        ''' </summary>
        <DataMember()>
        Public Property Debtor() As System.Guid
            Get
                Return _debtor
            End Get
            Set(ByVal value As System.Guid)
                ' The original value is recorded before the field changes, so the tracker sees the
                ' old Guid.
                If Not Object.Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    ' During deserialization the members arrive in no fixed order, so the
                    ' navigation object may already be set. Dropping it here would lose it before
                    ' its key member is read.
                    If Not IsDeserializing Then
                        ' If the loaded tblDebtor carries a different key, it is cleared. Its
                        ' fixup then removes this credit from that debtor's collection. When the
                        ' value equals tblDebtor.Debtor, the reference is kept. That is what
                        ' happens when FixuptblDebtor itself copies the key back through this
                        ' setter.
                        If tblDebtor IsNot Nothing AndAlso Not Object.Equals(tblDebtor.Debtor, value) Then
                            tblDebtor = Nothing
                        End If
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _debtor As System.Guid

        ''' <summary>
        ''' Pupil
        ''' </summary>
        <DataMember()>
        Public Property Pupil() As System.Guid
            Get
                Return _pupil
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_pupil, value) Then
                    ChangeTracker.RecordOriginalValue("Pupil", _pupil)
                    If Not IsDeserializing Then
                        If tblPupil IsNot Nothing AndAlso Not Object.Equals(tblPupil.PupilID, value) Then
                            tblPupil = Nothing
                        End If
                    End If
                    _pupil = value
                    OnPropertyChanged("Pupil")
                End If
            End Set
        End Property
        Private _pupil As System.Guid

        ''' <summary>
        ''' The related invoice
        ''' </summary>
        <DataMember()>
        Public Property Invoice() As System.Nullable(Of System.Guid)
            Get
                Return _invoice
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                ' Object.Equals on the boxed nullables treats two nulls as equal and a null
                ' against a value as different. Clearing an already-null Invoice therefore does
                ' nothing.
                If Not Object.Equals(_invoice, value) Then
                    ChangeTracker.RecordOriginalValue("Invoice", _invoice)
                    If Not IsDeserializing Then
                        ' Clearing tblDLInvoice runs FixuptblDLInvoice with skipKeys False, and
                        ' that sets Invoice to Nothing through a nested call to this setter. The
                        ' field is assigned the new value only afterwards. For example, changing
                        ' Invoice from A to B first passes through Nothing and raises two Invoice
                        ' notifications, but it ends as B.
                        If tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(tblDLInvoice.TransID, value) Then
                            tblDLInvoice = Nothing
                        End If
                    End If
                    _invoice = value
                    OnPropertyChanged("Invoice")
                End If
            End Set
        End Property
        Private _invoice As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' The Receipt Line associated with it
        ''' </summary>
        <DataMember()>
        Public Property ReceiptLine() As System.Guid
            Get
                Return _receiptLine
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_receiptLine, value) Then
                    ChangeTracker.RecordOriginalValue("ReceiptLine", _receiptLine)
                    If Not IsDeserializing Then
                        ' The receipt line is matched against the payslip line's TransLineId, not
                        ' against a property named ReceiptLine.
                        If tblPayslipLine IsNot Nothing AndAlso Not Object.Equals(tblPayslipLine.TransLineId, value) Then
                            tblPayslipLine = Nothing
                        End If
                    End If
                    _receiptLine = value
                    OnPropertyChanged("ReceiptLine")
                End If
            End Set
        End Property
        Private _receiptLine As System.Guid

        ''' <summary>
        ''' Has Tuition Rate Applied
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate() As System.Guid
            Get
                Return _activityRate
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_activityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                    If Not IsDeserializing Then
                        ' The match uses tblActivityRate.ActivityRate as the rate's key. Here the
                        ' clearing only detaches the navigation and leaves the scalar to be set on
                        ' the next line.
                        If tblActivityRate IsNot Nothing AndAlso Not Object.Equals(tblActivityRate.ActivityRate, value) Then
                            tblActivityRate = Nothing
                        End If
                    End If
                    _activityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property
        Private _activityRate As System.Guid

        ''' <summary>
        ''' Tuition Billing Type Applied
        ''' </summary>
        <DataMember()>
        Public Property BillingType() As System.Guid
            Get
                Return _billingType
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_billingType, value) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    If Not IsDeserializing Then
                        If tblBillingType IsNot Nothing AndAlso Not Object.Equals(tblBillingType.BillingType, value) Then
                            tblBillingType = Nothing
                        End If
                    End If
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        Private _billingType As System.Guid

        ''' <summary>
        ''' The ledgercode that applies to the credit
        ''' </summary>
        <DataMember()>
        Public Property LedgerCode() As System.Guid
            Get
                Return _ledgerCode
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_ledgerCode, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCode", _ledgerCode)
                    If Not IsDeserializing Then
                        ' The ledger code's key lives in LedgerCodeId, so that property, not
                        ' LedgerCode, is compared here.
                        If tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(tblLedgerCode.LedgerCodeId, value) Then
                            tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCode = value
                    OnPropertyChanged("LedgerCode")
                End If
            End Set
        End Property
        Private _ledgerCode As System.Guid

        ''' <summary>
        ''' The number of billing units paid for
        ''' </summary>
        <DataMember()>
        Public Property Duration() As Integer
            Get
                Return _duration
            End Get
            Set(ByVal value As Integer)
                ' Plain fields such as Duration have no navigation to keep in step. They only
                ' record the old value and notify, which also marks the entity Modified unless it
                ' is Added or Deleted.
                If Not Object.Equals(_duration, value) Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property
        Private _duration As Integer

        ''' <summary>
        ''' The year the unit applies to
        ''' </summary>
        <DataMember()>
        Public Property PeriodYear() As Short
            Get
                Return _periodYear
            End Get
            Set(ByVal value As Short)
                ' PeriodYear is a Short, so values outside -32768 to 32767 cannot be stored. A
                ' caller converting from Integer overflows at the conversion, before this setter
                ' runs.
                If Not Object.Equals(_periodYear, value) Then
                    ChangeTracker.RecordOriginalValue("PeriodYear", _periodYear)
                    _periodYear = value
                    OnPropertyChanged("PeriodYear")
                End If
            End Set
        End Property
        Private _periodYear As Short

        ''' <summary>
        ''' Timestamp when the tuition credit was created
        ''' </summary>
        <DataMember()>
        Public Property DateCreated() As System.Nullable(Of Date)
            Get
                Return _dateCreated
            End Get
            Set(ByVal value As System.Nullable(Of Date))
                ' DateCreated is nullable. Setting Nothing on a new entity is a real change from
                ' the constructor's timestamp and is tracked like any other edit.
                If Not Object.Equals(_dateCreated, value) Then
                    ChangeTracker.RecordOriginalValue("DateCreated", _dateCreated)
                    _dateCreated = value
                    OnPropertyChanged("DateCreated")
                End If
            End Set
        End Property
        Private _dateCreated As System.Nullable(Of Date)

        ''' <summary>
        ''' The department associated with the credit
        ''' </summary>
        <DataMember()>
        Public Property Department() As System.Guid
            Get
                Return _department
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        ' Department and Funding compare against parent properties named like the
                        ' scalar itself, tblDepartment.Department and tblFunding.Funding.
                        If tblDepartment IsNot Nothing AndAlso Not Object.Equals(tblDepartment.Department, value) Then
                            tblDepartment = Nothing
                        End If
                    End If
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _department As System.Guid

        ''' <summary>
        ''' Funding associated with the credit
        ''' </summary>
        <DataMember()>
        Public Property Funding() As System.Guid
            Get
                Return _funding
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        If tblFunding IsNot Nothing AndAlso Not Object.Equals(tblFunding.Funding, value) Then
                            tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property
        Private _funding As System.Guid

        ''' <summary>
        ''' Notes associated with the credit entry
        ''' </summary>
        <DataMember()>
        Public Property PaymentNotes() As String
            Get
                Return _paymentNotes
            End Get
            Set(ByVal value As String)
                ' Strings are compared by value, so assigning an equal string held in another
                ' instance is not recorded. Nothing and a string are always unequal.
                If Not Object.Equals(_paymentNotes, value) Then
                    ChangeTracker.RecordOriginalValue("PaymentNotes", _paymentNotes)
                    _paymentNotes = value
                    OnPropertyChanged("PaymentNotes")
                End If
            End Set
        End Property
        Private _paymentNotes As String

        ''' <summary>
        ''' The cheque no.
        ''' </summary>
        <DataMember()>
        Public Property ChequeNo() As String
            Get
                Return _chequeNo
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_chequeNo, value) Then
                    ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                    _chequeNo = value
                    OnPropertyChanged("ChequeNo")
                End If
            End Set
        End Property
        Private _chequeNo As String

        ''' <summary>
        ''' The payment type
        ''' </summary>
        <DataMember()>
        Public Property PaymentType() As Short
            Get
                Return _paymentType
            End Get
            Set(ByVal value As Short)
                ' PaymentType is stored as a bare Short. This class applies no range or meaning to
                ' it, so callers must supply a value the rest of the program accepts.
                If Not Object.Equals(_paymentType, value) Then
                    ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                    _paymentType = value
                    OnPropertyChanged("PaymentType")
                End If
            End Set
        End Property
        Private _paymentType As Short

        ''' <summary>
        ''' The total paid
        ''' </summary>
        <DataMember()>
        Public Property TotalPaid() As Decimal
            Get
                Return _totalPaid
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores trailing zeros, so 10.0 and 10.00 compare equal and the
                ' second assignment is skipped.
                If Not Object.Equals(_totalPaid, value) Then
                    ChangeTracker.RecordOriginalValue("TotalPaid", _totalPaid)
                    _totalPaid = value
                    OnPropertyChanged("TotalPaid")
                End If
            End Set
        End Property
        Private _totalPaid As Decimal

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblBillingType() As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(ByVal value As tblBillingType)
                ' Navigation changes are detected by reference. A different instance carrying the
                ' same key still counts as a change and runs the fixup.
                If Not ReferenceEquals(_tblBillingType, value) Then
                    Dim previousValue As tblBillingType = _tblBillingType
                    ' The field is stored before the fixup runs, because FixuptblBillingType reads
                    ' Me.tblBillingType as the new value and receives only the old one as a
                    ' parameter.
                    _tblBillingType = value
                    FixuptblBillingType(previousValue)
                    ' Navigation changes notify without touching the entity state directly. Any
                    ' state change comes from the scalar key setter the fixup calls.
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property
        Private _tblBillingType As tblBillingType

        <DataMember()>
        Public Property tblDepartment() As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(ByVal value As tblDepartment)
                If Not ReferenceEquals(_tblDepartment, value) Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment

        <DataMember()>
        Public Property tblDLInvoice() As tblDLInvoice
            Get
                Return _tblDLInvoice
            End Get
            Set(ByVal value As tblDLInvoice)
                If Not ReferenceEquals(_tblDLInvoice, value) Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoice
                    _tblDLInvoice = value
                    ' This is the only fixup with a skipKeys flag. Passing False means that
                    ' detaching the invoice also nulls Invoice.
                    FixuptblDLInvoice(previousValue, False)
                    OnNavigationPropertyChanged("tblDLInvoice")
                End If
            End Set
        End Property
        Private _tblDLInvoice As tblDLInvoice

        <DataMember()>
        Public Property tblFunding() As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(ByVal value As tblFunding)
                If Not ReferenceEquals(_tblFunding, value) Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property
        Private _tblFunding As tblFunding

        <DataMember()>
        Public Property tblLedgerCode() As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(ByVal value As tblLedgerCode)
                If Not ReferenceEquals(_tblLedgerCode, value) Then
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        <DataMember()>
        Public Property tblPayslipLine() As tblPayslipLine
            Get
                Return _tblPayslipLine
            End Get
            Set(ByVal value As tblPayslipLine)
                If Not ReferenceEquals(_tblPayslipLine, value) Then
                    Dim previousValue As tblPayslipLine = _tblPayslipLine
                    _tblPayslipLine = value
                    FixuptblPayslipLine(previousValue)
                    OnNavigationPropertyChanged("tblPayslipLine")
                End If
            End Set
        End Property
        Private _tblPayslipLine As tblPayslipLine

        <DataMember()>
        Public Property tblActivityRate() As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(ByVal value As tblActivityRate)
                If Not ReferenceEquals(_tblActivityRate, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property
        Private _tblActivityRate As tblActivityRate

        <DataMember()>
        Public Property tblPupil() As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(ByVal value As tblPupil)
                If Not ReferenceEquals(_tblPupil, value) Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")
                End If
            End Set
        End Property
        Private _tblPupil As tblPupil

        <DataMember()>
        Public Property tblDebtor() As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(ByVal value As tblDebtor)
                If Not ReferenceEquals(_tblDebtor, value) Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property
        Private _tblDebtor As tblDebtor

#End Region

#Region "ChangeTracking"

#Region "INotifyPropertyChanged Members"

        ''' <summary>
        ''' Raised by every scalar setter after the field is updated. Added and Deleted are kept as
        ''' they are, so a new entity still inserts and a deleted one still deletes. Any other state
        ''' becomes Modified even when the value was set by a fixup.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added _
                    AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            ' Listeners receive the event after the field already holds the new value, so reading
            ' the property in a handler returns it.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private but implements the interface member, so listeners must subscribe
        ''' through an INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

        ''' <summary>
        ''' The getter creates a tracker on first use, so callers never see Nothing here. Each
        ''' tracker this entity uses has exactly one HandleObjectStateChanging subscription.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (Me._changeTracker Is Nothing) Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler is detached from the outgoing tracker first. Otherwise a tracker
                ' still held elsewhere could clear this entity's navigations when it is marked
                ' Deleted.
                If Not (Me._changeTracker Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Me._changeTracker = value
                If Not (Me._changeTracker Is Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized affects only formatters that honour the Serializable attribute. The
        ''' DataContractSerializer writes the tracker through the ChangeTracker property's
        ''' DataMember.
        ''' </summary>
        <NonSerialized()> Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Runs before the tracker moves to a new state. On Deleted, all navigation references are
        ''' cleared, which pulls this credit out of every parent's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

    #Region "Deserializing event handler"

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. It suppresses
        ''' navigation syncing in the key setters and the Fixup routines, so a half-built graph is
        ''' not rearranged.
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
        ''' The serializer calls this before any data member is set, so every setter that runs
        ''' during the read sees IsDeserializing as True.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Called after all members are read. Clearing the flag first means later edits sync
        ''' navigations again. Tracking is then switched on, which is why a Clone comes back
        ''' tracked.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

    #End Region

    #Region "ClearNavigationProperties"

        ''' <summary>
        ''' Each assignment goes through its setter and fixup, so this credit leaves each parent's
        ''' collection, and the old reference is recorded when tracking is on. The scalar keys keep
        ''' their values, except Invoice, whose fixup nulls it.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblBillingType = Nothing
            tblDepartment = Nothing
            tblDLInvoice = Nothing
            tblFunding = Nothing
            tblLedgerCode = Nothing
            tblPayslipLine = Nothing
            tblActivityRate = Nothing
            tblPupil = Nothing
            tblDebtor = Nothing
        End Sub

    #End Region

    #Region "Association Fixup"

        ''' <summary>
        ''' Keeps the association consistent on both sides after tblBillingType changes: old parent,
        ''' new parent, scalar key, then tracker. The other Fixup routines repeat these steps for
        ''' their own navigation and key property.
        ''' </summary>
        Private Sub FixuptblBillingType(ByVal previousValue As tblBillingType)
            ' During deserialization the parents' collections come from the serialized data, so
            ' adding or removing here would duplicate or disturb them.
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                ' The Contains check makes removal harmless when the old parent's collection no
                ' longer holds this credit.
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblBillingType Is Nothing) Then
                ' The Contains guard stops a second copy of this credit from being added to the
                ' parent collection if the parent has already linked it.
                If Not Me.tblBillingType.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblBillingType.tblPupilTuitionCredits.Add(Me)
                End If

                ' Copying the parent's key goes through the BillingType setter. That setter keeps
                ' the navigation because the keys now match, records the old Guid, and marks the
                ' entity Modified. When the new reference is Nothing, the Guid is left unchanged.
                Me.BillingType = Me.tblBillingType.BillingType
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                ' Handles a revert. If the value recorded under "tblBillingType" is the instance
                ' now assigned, the entry is removed rather than overwritten. For example, going A
                ' to B records A, and then going B back to A finds A recorded and drops the entry.
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingType") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblBillingType") Is Me.tblBillingType) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                ' A parent attached to a tracked entity starts tracking too, so its own later
                ' changes are recorded. A parent already tracking is left alone.
                If (Not (Me.tblBillingType) Is Nothing _
                    AndAlso Not Me.tblBillingType.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblBillingType.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblDepartment Is Nothing) Then
                If Not Me.tblDepartment.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblDepartment.tblPupilTuitionCredits.Add(Me)
                End If

                Me.Department = Me.tblDepartment.Department
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblDepartment") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If (Not (Me.tblDepartment) Is Nothing _
                    AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' skipKeys defaults to False, and the only call here passes False. When the invoice
        ''' becomes Nothing, Invoice is nulled unless a caller passes True.
        ''' </summary>
        Private Sub FixuptblDLInvoice(ByVal previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblDLInvoice Is Nothing) Then
                If Not Me.tblDLInvoice.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblDLInvoice.tblPupilTuitionCredits.Add(Me)
                End If
                ' TransID is the invoice's key and is copied into the nullable Invoice through its
                ' setter.
                Me.Invoice = Me.tblDLInvoice.TransID
            ElseIf Not skipKeys Then
                ' This is the only Fixup that clears its scalar key when the navigation becomes
                ' Nothing. In every other Fixup, detaching the parent leaves the Guid key as it
                ' was.
                Me.Invoice = Nothing
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDLInvoice")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
                End If
                If (Not (Me.tblDLInvoice) Is Nothing _
                    AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDLInvoice.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblFunding(ByVal previousValue As tblFunding)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblFunding Is Nothing) Then
                If Not Me.tblFunding.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblFunding.tblPupilTuitionCredits.Add(Me)
                End If

                ' The funding's key is its own Funding property. Assigning it here leaves
                ' tblFunding in place, because the Funding setter finds the keys equal.
                Me.Funding = Me.tblFunding.Funding
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblFunding") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                If (Not (Me.tblFunding) Is Nothing _
                    AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblFunding.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblLedgerCode(ByVal previousValue As tblLedgerCode)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblLedgerCode Is Nothing) Then
                If Not Me.tblLedgerCode.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblLedgerCode.tblPupilTuitionCredits.Add(Me)
                End If

                ' The key copied into LedgerCode is LedgerCodeId, the same property the LedgerCode
                ' setter compares against.
                Me.LedgerCode = Me.tblLedgerCode.LedgerCodeId
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                If (Not (Me.tblLedgerCode) Is Nothing _
                    AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblPayslipLine(ByVal previousValue As tblPayslipLine)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblPayslipLine Is Nothing) Then
                If Not Me.tblPayslipLine.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblPayslipLine.tblPupilTuitionCredits.Add(Me)
                End If

                ' Attaching a payslip line sets ReceiptLine to its TransLineId, which ties this
                ' fixup to the ReceiptLine setter.
                Me.ReceiptLine = Me.tblPayslipLine.TransLineId
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPayslipLine") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblPayslipLine") Is Me.tblPayslipLine) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPayslipLine")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPayslipLine", previousValue)
                End If
                If (Not (Me.tblPayslipLine) Is Nothing _
                    AndAlso Not Me.tblPayslipLine.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblPayslipLine.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblActivityRate(ByVal previousValue As tblActivityRate)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblActivityRate Is Nothing) Then
                If Not Me.tblActivityRate.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblActivityRate.tblPupilTuitionCredits.Add(Me)
                End If

                ' Copies the rate's ActivityRate Guid. The ActivityRate setter then sees matching
                ' keys and keeps this reference.
                Me.ActivityRate = Me.tblActivityRate.ActivityRate
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                If (Not (Me.tblActivityRate) Is Nothing _
                    AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblActivityRate.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblPupil(ByVal previousValue As tblPupil)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblPupil Is Nothing) Then
                If Not Me.tblPupil.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblPupil.tblPupilTuitionCredits.Add(Me)
                End If

                ' The pupil's key is PupilID. Copying it through the Pupil setter records the
                ' previous pupil Guid for the tracker.
                Me.Pupil = Me.tblPupil.PupilID
            End If

            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupil") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If (Not (Me.tblPupil) Is Nothing _
                    AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblPupil.StartTracking()
                End If
            End If
        End Sub

        Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
            If Me.IsDeserializing Then
                Return
            End If

            If Not (previousValue Is Nothing) Then
                If previousValue.tblPupilTuitionCredits.Contains(Me) Then
                    previousValue.tblPupilTuitionCredits.Remove(Me)
                End If
            End If

            If Not (Me.tblDebtor Is Nothing) Then
                If Not Me.tblDebtor.tblPupilTuitionCredits.Contains(Me) Then
                    Me.tblDebtor.tblPupilTuitionCredits.Add(Me)
                End If

                ' Copies tblDebtor.Debtor into the Debtor scalar. As in the other fixups,
                ' detaching the debtor leaves the previous Guid in place.
                Me.Debtor = Me.tblDebtor.Debtor
            End If

            ' Tracking bookkeeping is skipped while tracking is off. So links made before tracking
            ' starts leave no original-value entries, and parents are not started.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") _
                        AndAlso (Me.ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If (Not (Me.tblDebtor) Is Nothing _
                    AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblDebtor.StartTracking()
                End If
            End If
        End Sub

    #End Region

#End Region

    End Class

End Namespace
