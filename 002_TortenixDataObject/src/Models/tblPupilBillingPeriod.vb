' Holds one pupil's billing record for one billing period as a self-tracking entity: money
' amounts, a status, narratives and eleven foreign keys, each paired with a navigation property to
' a loaded parent record. Every tracked setter passes the old value to an ObjectChangeTracker and
' marks the object Modified. Each navigation setter calls a matching Fixup method, which moves
' this object between the parents' child collections and copies the parent's key into the foreign
' key. Each foreign key setter drops a loaded parent whose key no longer matches, so the key and
' the reference stay in step whichever side is set. Deserialization hooks suspend all fixup while
' the DataContractSerializer rebuilds the graph and then switch tracking on, which is also how
' Clone produces its copy.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
    
    ''' <summary>
    ''' Serialized by DataContractSerializer with IsReference, so an object reached by more than one
    ''' path is written once and comes back as one shared instance. One example is a single
    ''' tblRemission held by both remission navigations. The KnownType list names every navigation
    ''' type reachable from this class.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblBillingPeriod))>
<KnownType(GetType(tblDLInvoice))>
<KnownType(GetType(tblFunding))>
<KnownType(GetType(tblInternalBilling))>
<KnownType(GetType(tblPupilTuition))>
<KnownType(GetType(tblSubsidy))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
Public Class tblPupilBillingPeriod
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Primary key. EntityKey returns it, and its setter refuses changes once tracking is on
        ''' and the object is no longer Added.
        ''' </summary>
        Private _pupilBillingPeriod As Guid
        ''' <summary>
        ''' PupilTuitionID, BillingPeriod and ActivityRate are non-nullable keys: when unset they
        ''' hold Guid.Empty rather than Nothing, and their fixups never clear them.
        ''' </summary>
        Private _pupilTuitionID As Guid
        Private _billingPeriod As Guid
        ''' <summary>
        ''' Money amounts held as Decimal. The setters compare with Object.Equals, and Decimal
        ''' equality ignores scale, so 0 and 0.00 count as equal and re-assigning either records
        ''' nothing.
        ''' </summary>
        Private _charge As Decimal
        Private _payerRemissionAmt As Decimal
        Private _remissionAmt As Decimal
        Private _subsidyAmt As Decimal
        Private _siblingDiscountAmt As Decimal
        Private _enrolmentFee As Decimal
        Private _multiActivityDiscount As Decimal
        Private _coachFee As Decimal
        Private _goodsValue As Decimal
        Private _vATValue As Decimal
        ''' <summary>
        ''' Status starts as "R" in the constructor; this class sets no other value for it.
        ''' </summary>
        Private _status As String
        Private _calculationDsc As String
        Private _billingNarrative As String
        ''' <summary>
        ''' Nullable foreign keys where Nothing means no parent of that kind. When the matching
        ''' navigation is cleared, its fixup resets the key to Nothing.
        ''' </summary>
        Private _debtor As Nullable(Of Guid)
        Private _activityRate As Guid
        Private _payerRemission As Nullable(Of Guid)
        Private _remission As Nullable(Of Guid)
        Private _subsidy As Nullable(Of Guid)
        Private _subsidyInvoiceTransID As Nullable(Of Guid)
        Private _invoiceTransID As Nullable(Of Guid)
        Private _funding As Nullable(Of Guid)
        Private _adjustmentNarrative As String
        Private _adjustmentAmt As Decimal
        Private _billedNoOfSessions As Integer
        Private _subsidyInternalBillingID As Nullable(Of Guid)
        ''' <summary>
        ''' Navigation references, one per foreign key; each is kept consistent with its key by the
        ''' Fixup method with the same suffix.
        ''' </summary>
        Private _tblActivityRate As tblActivityRate
        Private _tblBillingPeriod As tblBillingPeriod
        ''' <summary>
        ''' Two references to tblDLInvoice, told apart by the key they mirror: InvoiceTransID or
        ''' SubsidyInvoiceTransID. Both are matched against the invoice's TransID.
        ''' </summary>
        Private _tblDLInvoiceByInvoiceTransID As tblDLInvoice
        Private _tblDLInvoiceBySubsidyInvoiceTransID As tblDLInvoice
        Private _tblFunding As tblFunding
        Private _tblInternalBilling As tblInternalBilling
        Private _tblPupilTuition As tblPupilTuition
        Private _tblSubsidy As tblSubsidy
        Private _tblDebtor As tblDebtor
        ''' <summary>
        ''' Two references to tblRemission. Each mirrors its own key (Remission or PayerRemission)
        ''' against the parent's Remission key and is stored in a different child collection on the
        ''' parent.
        ''' </summary>
        Private _tblRemissionByRemission As tblRemission
        Private _tblRemissionByPayerRemission As tblRemission

       ''' <summary>
       ''' Assigns starting values through the public setters, so each one goes through change
       ''' tracking. A setter whose value equals the field's default (zero, Guid.Empty, Nothing)
       ''' returns at once. In effect only the new key, Status and the three empty narratives reach
       ''' the tracker.
       ''' </summary>
       Sub New()
            ' Each new object gets its own Guid key. The key setter's guard applies here too: it
            ' reads ChangeTracker, which creates the tracker on first use.
            PupilBillingPeriod = Guid.NewGuid()
            ' Nothing assigned to a Guid property becomes Guid.Empty, which equals the field's
            ' default. So this line, like the other zero or Nothing assignments, changes nothing
            ' and raises no event.
            PupilTuitionID = Nothing
            BillingPeriod = Nothing
            Charge = 0
            PayerRemissionAmt = 0
            RemissionAmt = 0
            SubsidyAmt = 0
            SiblingDiscountAmt = 0
            EnrolmentFee = 0
            MultiActivityDiscount = 0
            CoachFee = 0
            GoodsValue = 0
            VATValue = 0
            ' The status field starts as Nothing, so this assignment passes the equality check. It
            ' hands Nothing to the tracker as the old value and raises PropertyChanged.
            Status = "R"
            CalculationDsc = ""
            BillingNarrative = ""
            AdjustmentNarrative = ""
            AdjustmentAmt = 0
            Debtor = Nothing
            ActivityRate = Nothing
            PayerRemission = Nothing
            Remission = Nothing
            Subsidy = Nothing
            SubsidyInvoiceTransID = Nothing
            BilledNoOfSessions = 0
            InvoiceTransID = Nothing
            ' DebtorBalance is a plain auto-property, so this assignment bypasses the tracker
            ' entirely.
            DebtorBalance = 0
       End Sub
        
        
        ''' <summary>
        ''' These extra DataMember properties have no change tracking. They travel with the object
        ''' when serialized, but they are absent from GetDataboundProperties and setting them never
        ''' marks the object Modified.
        ''' </summary>
        <DataMember()>
        Public Property PayerName As String
        
        <DataMember()>
        Public Property PeriodYear As Integer
        
        <DataMember()>
        Public Property InvoiceNo As Integer
        
        <DataMember()>
        Public Property IsDDPayer As Boolean
        
        <DataMember()>
        Public Property FromDate As Date
        
        <DataMember()>
        Public Property DebtorBalance As Decimal
        
        ''' <summary>
        ''' Reads the field directly, so it returns the key even before any tracker has been
        ''' created.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _pupilBillingPeriod
        End Function
        
        ''' <summary>
        ''' Returns a fixed label for this record kind; no field value affects it.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Pupil Billing Period"
        End Function
        
        ''' <summary>
        ''' Builds a new list on every call, so callers may change the result without affecting
        ''' later calls. It names 27 persisted columns. The key PupilBillingPeriod, the navigation
        ''' properties and the unmapped extras such as PayerName and DebtorBalance are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim _dboundproperties As New List(Of String)
            _dboundproperties.Add("PupilTuitionID")
            _dboundproperties.Add("BillingPeriod")
            _dboundproperties.Add("Charge")
            _dboundproperties.Add("PayerRemissionAmt")
            _dboundproperties.Add("RemissionAmt")
            _dboundproperties.Add("SubsidyAmt")
            _dboundproperties.Add("SiblingDiscountAmt")
            _dboundproperties.Add("EnrolmentFee")
            _dboundproperties.Add("MultiActivityDiscount")
            _dboundproperties.Add("CoachFee")
            _dboundproperties.Add("GoodsValue")
            _dboundproperties.Add("VATValue")
            _dboundproperties.Add("Status")
            _dboundproperties.Add("CalculationDsc")
            _dboundproperties.Add("BillingNarrative")
            _dboundproperties.Add("Debtor")
            _dboundproperties.Add("ActivityRate")
            _dboundproperties.Add("PayerRemission")
            _dboundproperties.Add("Remission")
            _dboundproperties.Add("Subsidy")
            _dboundproperties.Add("SubsidyInvoiceTransID")
            _dboundproperties.Add("InvoiceTransID")
            _dboundproperties.Add("Funding")
            _dboundproperties.Add("AdjustmentNarrative")
            _dboundproperties.Add("AdjustmentAmt")
            _dboundproperties.Add("BilledNoOfSessions")
            _dboundproperties.Add("SubsidyInternalBillingID")
            Return _dboundproperties
        End Function
        
        ''' <summary>
        ''' Maps a foreign key property name to the type of parent it refers to. The name is lowered
        ''' first, so matching ignores case: InvoiceTransID becomes invoicetransid and yields
        ''' tblDLInvoice. Any other name, including the key and the amount columns, returns Nothing,
        ''' and a Nothing argument fails on the ToLower call.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "activityrate"
                    Return GetType(tblActivityRate)
                Case "billingperiod"
                    Return GetType(tblBillingPeriod)
                ' Both invoice keys map to tblDLInvoice, and both remission keys below map to
                ' tblRemission. So the returned type alone cannot tell which relationship a key
                ' belongs to.
                Case "invoicetransid"
                    Return GetType(tblDLInvoice)
                Case "subsidyinvoicetransid"
                    Return GetType(tblDLInvoice)
                Case "funding"
                    Return GetType(tblFunding)
                Case "subsidyinternalbillingid"
                    Return GetType(tblInternalBilling)
                Case "pupiltuitionid"
                    Return GetType(tblPupilTuition)
                Case "subsidy"
                    Return GetType(tblSubsidy)
                Case "debtor"
                    Return GetType(tblDebtor)
                Case "remission"
                    Return GetType(tblRemission)
                Case "payerremission"
                    Return GetType(tblRemission)
                Case Else
                    Return Nothing
            End Select
        End Function
        
        ''' <summary>
        ''' Matches the tblPupilBillingPeriods collection name that the activity rate, billing
        ''' period, funding, internal billing, pupil tuition, subsidy and debtor parents use in the
        ''' fixups below. The invoice and remission parents use differently named collections.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPupilBillingPeriods"
        End Function
        
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function
        
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function
        
        ''' <summary>
        ''' Makes a deep copy by writing this object to a memory stream with DataContractSerializer
        ''' and reading it back. The navigation properties and ChangeTracker are data members, so
        ''' the copy carries its own copies of loaded parents and of the tracker rather than
        ''' references to the originals. Reading back runs OnDeserializingMethod and
        ''' OnDeserializedMethod, so the copy ends with change tracking enabled whatever the
        ''' source's setting.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblPupilBillingPeriod))
            Using ms As New System.IO.MemoryStream
                serializer.WriteObject(ms, Me)
                ' Rewinds the stream after writing; without this, ReadObject would start reading
                ' at the end of the stream.
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), tblPupilBillingPeriod)
            End Using
        End Function
        
        <DataMember()>
        Public Property PupilBillingPeriod() As Guid
            Get
                Return _pupilBillingPeriod
            End Get
            Set(value As Guid)
                If Not Object.Equals(_pupilBillingPeriod, value) Then
                    ' Key changes are allowed only while tracking is off or the object is still
                    ' Added. Otherwise the setter throws before touching the field, so a tracked
                    ' record that is no longer Added keeps its key. Assigning the current value is
                    ' a no-op even when tracked.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'PupilBillingPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _pupilBillingPeriod = value
                    ' Unlike the other setters, no original value is recorded for the key. This
                    ' line is reached only with tracking off or in the Added state, and in the
                    ' Added case OnPropertyChanged leaves the state alone.
                    OnPropertyChanged("PupilBillingPeriod")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property PupilTuitionID() As Guid
            Get
                Return _pupilTuitionID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_pupilTuitionID, value) Then
                    ' The old value goes to the tracker before any navigation clearing below, so
                    ' the recorded value is the one from before the whole assignment.
                    ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                    ' A loaded tblPupilTuition whose key differs from the new value is dropped,
                    ' which runs FixuptblPupilTuition and takes this object out of that parent's
                    ' child collection. The check is skipped while deserializing, when the
                    ' serializer may set the key before or after the reference. A new value that
                    ' matches the loaded parent's key keeps the parent.
                    If Not IsDeserializing AndAlso Me.tblPupilTuition IsNot Nothing AndAlso Not Object.Equals(Me.tblPupilTuition.PupilTuitionID, value) Then
                        Me.tblPupilTuition = Nothing
                    End If
                    ' The field is written only after the reference is cleared.
                    ' FixuptblPupilTuition has no branch that resets this key, so the clearing
                    ' leaves the old value in place until this line.
                    _pupilTuitionID = value
                    OnPropertyChanged("PupilTuitionID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property BillingPeriod() As Guid
            Get
                Return _billingPeriod
            End Get
            Set(value As Guid)
                ' Same pattern as PupilTuitionID: a loaded tblBillingPeriod with a different
                ' BillingPeriod key is detached first. Its fixup has no reset branch, so it leaves
                ' this non-nullable key for the following assignment to overwrite.
                If Not Object.Equals(_billingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                    If Not IsDeserializing AndAlso Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value) Then
                        Me.tblBillingPeriod = Nothing
                    End If
                    _billingPeriod = value
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Charge() As Decimal
            Get
                Return _charge
            End Get
            Set(value As Decimal)
                ' Plain tracked scalar: compare, pass the old value to the tracker, store, then
                ' notify. The amount, string and count setters below follow the same four steps
                ' with no link to any navigation property.
                If Not Object.Equals(_charge, value) Then
                    ChangeTracker.RecordOriginalValue("Charge", _charge)
                    _charge = value
                    OnPropertyChanged("Charge")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property PayerRemissionAmt() As Decimal
            Get
                Return _payerRemissionAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_payerRemissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                    _payerRemissionAmt = value
                    OnPropertyChanged("PayerRemissionAmt")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property RemissionAmt() As Decimal
            Get
                Return _remissionAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_remissionAmt, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                    _remissionAmt = value
                    OnPropertyChanged("RemissionAmt")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property SubsidyAmt() As Decimal
            Get
                Return _subsidyAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_subsidyAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyAmt", _subsidyAmt)
                    _subsidyAmt = value
                    OnPropertyChanged("SubsidyAmt")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property SiblingDiscountAmt() As Decimal
            Get
                Return _siblingDiscountAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_siblingDiscountAmt, value) Then
                    ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                    _siblingDiscountAmt = value
                    OnPropertyChanged("SiblingDiscountAmt")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property EnrolmentFee() As Decimal
            Get
                Return _enrolmentFee
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_enrolmentFee, value) Then
                    ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)
                    _enrolmentFee = value
                    OnPropertyChanged("EnrolmentFee")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property MultiActivityDiscount() As Decimal
            Get
                Return _multiActivityDiscount
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_multiActivityDiscount, value) Then
                    ChangeTracker.RecordOriginalValue("MultiActivityDiscount", _multiActivityDiscount)
                    _multiActivityDiscount = value
                    OnPropertyChanged("MultiActivityDiscount")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property CoachFee() As Decimal
            Get
                Return _coachFee
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_coachFee, value) Then
                    ChangeTracker.RecordOriginalValue("CoachFee", _coachFee)
                    _coachFee = value
                    OnPropertyChanged("CoachFee")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property GoodsValue() As Decimal
            Get
                Return _goodsValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_goodsValue, value) Then
                    ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                    _goodsValue = value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property VATValue() As Decimal
            Get
                Return _vATValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_vATValue, value) Then
                    ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                    _vATValue = value
                    OnPropertyChanged("VATValue")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(value As String)
                ' Object.Equals compares strings by value, so an equal string held in a separate
                ' instance records nothing. Nothing and "" count as different.
                If Not Object.Equals(_status, value) Then
                    ChangeTracker.RecordOriginalValue("Status", _status)
                    _status = value
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property CalculationDsc() As String
            Get
                Return _calculationDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_calculationDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)
                    _calculationDsc = value
                    OnPropertyChanged("CalculationDsc")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property BillingNarrative() As String
            Get
                Return _billingNarrative
            End Get
            Set(value As String)
                If Not Object.Equals(_billingNarrative, value) Then
                    ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)
                    _billingNarrative = value
                    OnPropertyChanged("BillingNarrative")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Debtor() As Nullable(Of Guid)
            Get
                Return _debtor
            End Get
            Set(value As Nullable(Of Guid))
                ' Trace for a loaded tblDebtor with key A and a new value B. The old A goes to the
                ' tracker and the reference is set to Nothing. FixuptblDebtor then runs with
                ' skipKeys False and assigns Debtor = Nothing, which re-enters this setter, stores
                ' Nothing and raises PropertyChanged. Control returns here and B is stored with a
                ' second PropertyChanged, leaving key B with no reference.
                If Not Object.Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    If Not IsDeserializing AndAlso Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property ActivityRate() As Guid
            Get
                Return _activityRate
            End Get
            Set(value As Guid)
                ' Non-nullable key: FixuptblActivityRate has no branch that clears ActivityRate,
                ' so detaching a mismatched tblActivityRate here causes no nested write to this
                ' property.
                If Not Object.Equals(_activityRate, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                    If Not IsDeserializing AndAlso Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        Me.tblActivityRate = Nothing
                    End If
                    _activityRate = value
                    OnPropertyChanged("ActivityRate")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property PayerRemission() As Nullable(Of Guid)
            Get
                Return _payerRemission
            End Get
            Set(value As Nullable(Of Guid))
                ' Object.Equals boxes both Nullable(Of Guid) values. So two Nothing values are
                ' equal, and Nothing differs from every Guid, including Guid.Empty.
                If Not Object.Equals(_payerRemission, value) Then
                    ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                    ' Compared against the parent's Remission key, the same key the Remission
                    ' property uses. The two remission links differ only in which navigation and
                    ' which parent collection they touch.
                    If Not IsDeserializing AndAlso Me.tblRemissionByPayerRemission IsNot Nothing AndAlso Not Object.Equals(Me.tblRemissionByPayerRemission.Remission, value) Then
                        Me.tblRemissionByPayerRemission = Nothing
                    End If
                    _payerRemission = value
                    OnPropertyChanged("PayerRemission")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Remission() As Nullable(Of Guid)
            Get
                Return _remission
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_remission, value) Then
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    ' Each remission link has its own navigation, so clearing this one never
                    ' detaches tblRemissionByPayerRemission, even when both hold the same
                    ' tblRemission.
                    If Not IsDeserializing AndAlso Me.tblRemissionByRemission IsNot Nothing AndAlso Not Object.Equals(Me.tblRemissionByRemission.Remission, value) Then
                        Me.tblRemissionByRemission = Nothing
                    End If
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Subsidy() As Nullable(Of Guid)
            Get
                Return _subsidy
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_subsidy, value) Then
                    ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                    ' Only the loaded tblSubsidy is compared. This class does not tie Subsidy to
                    ' SubsidyAmt, SubsidyInvoiceTransID or SubsidyInternalBillingID, so each of
                    ' those is set on its own.
                    If Not IsDeserializing AndAlso Me.tblSubsidy IsNot Nothing AndAlso Not Object.Equals(Me.tblSubsidy.Subsidy, value) Then
                        Me.tblSubsidy = Nothing
                    End If
                    _subsidy = value
                    OnPropertyChanged("Subsidy")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property SubsidyInvoiceTransID() As Nullable(Of Guid)
            Get
                Return _subsidyInvoiceTransID
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_subsidyInvoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyInvoiceTransID", _subsidyInvoiceTransID)
                    ' Matched against the invoice's TransID rather than a property named like this
                    ' key; InvoiceTransID uses the same TransID comparison.
                    If Not IsDeserializing AndAlso Me.tblDLInvoiceBySubsidyInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoiceBySubsidyInvoiceTransID.TransID, value) Then
                        Me.tblDLInvoiceBySubsidyInvoiceTransID = Nothing
                    End If
                    _subsidyInvoiceTransID = value
                    OnPropertyChanged("SubsidyInvoiceTransID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property InvoiceTransID() As Nullable(Of Guid)
            Get
                Return _invoiceTransID
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_invoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                    If Not IsDeserializing AndAlso Me.tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoiceByInvoiceTransID.TransID, value) Then
                        Me.tblDLInvoiceByInvoiceTransID = Nothing
                    End If
                    _invoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property Funding() As Nullable(Of Guid)
            Get
                Return _funding
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    ' Funding is not assigned in the constructor, so a new object starts with it
                    ' as Nothing from the field default.
                    If Not IsDeserializing AndAlso Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property AdjustmentNarrative() As String
            Get
                Return _adjustmentNarrative
            End Get
            Set(value As String)
                If Not Object.Equals(_adjustmentNarrative, value) Then
                    ChangeTracker.RecordOriginalValue("AdjustmentNarrative", _adjustmentNarrative)
                    _adjustmentNarrative = value
                    OnPropertyChanged("AdjustmentNarrative")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property AdjustmentAmt() As Decimal
            Get
                Return _adjustmentAmt
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_adjustmentAmt, value) Then
                    ChangeTracker.RecordOriginalValue("AdjustmentAmt", _adjustmentAmt)
                    _adjustmentAmt = value
                    OnPropertyChanged("AdjustmentAmt")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property BilledNoOfSessions() As Integer
            Get
                Return _billedNoOfSessions
            End Get
            Set(value As Integer)
                ' The count is compared by value and stored as given; this setter applies no range
                ' check.
                If Not Object.Equals(_billedNoOfSessions, value) Then
                    ChangeTracker.RecordOriginalValue("BilledNoOfSessions", _billedNoOfSessions)
                    _billedNoOfSessions = value
                    OnPropertyChanged("BilledNoOfSessions")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property SubsidyInternalBillingID() As Nullable(Of Guid)
            Get
                Return _subsidyInternalBillingID
            End Get
            Set(value As Nullable(Of Guid))
                If Not Object.Equals(_subsidyInternalBillingID, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyInternalBillingID", _subsidyInternalBillingID)
                    ' The internal billing link is compared against tblInternalBilling.TransID. As
                    ' with the other nullable keys, clearing a mismatched reference makes
                    ' FixuptblInternalBilling write Nothing here first, and then this setter
                    ' stores the new value.
                    If Not IsDeserializing AndAlso Me.tblInternalBilling IsNot Nothing AndAlso Not Object.Equals(Me.tblInternalBilling.TransID, value) Then
                        Me.tblInternalBilling = Nothing
                    End If
                    _subsidyInternalBillingID = value
                    OnPropertyChanged("SubsidyInternalBillingID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblActivityRate() As tblActivityRate
            Get
                Return _tblActivityRate
            End Get
            Set(value As tblActivityRate)
                ' Compared by reference with Is, so assigning a different object that has the same
                ' key still counts as a change and runs the fixup.
                If Not (_tblActivityRate Is value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRate
                    ' The field is written before the fixup runs, because the fixup reads the new
                    ' parent from the property and sees the old one only through previousValue.
                    _tblActivityRate = value
                    FixuptblActivityRate(previousValue)
                    ' OnNavigationPropertyChanged only raises PropertyChanged. Any move to
                    ' Modified comes from the fixup writing ActivityRate through its tracked
                    ' setter.
                    OnNavigationPropertyChanged("tblActivityRate")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblBillingPeriod() As tblBillingPeriod
            Get
                Return _tblBillingPeriod
            End Get
            Set(value As tblBillingPeriod)
                If Not (_tblBillingPeriod Is value) Then
                    Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                    _tblBillingPeriod = value
                    FixuptblBillingPeriod(previousValue)
                    OnNavigationPropertyChanged("tblBillingPeriod")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblDLInvoiceByInvoiceTransID() As tblDLInvoice
            Get
                Return _tblDLInvoiceByInvoiceTransID
            End Get
            Set(value As tblDLInvoice)
                ' Both invoice navigations have the type tblDLInvoice but use separate fields and
                ' fixups. Setting this one leaves tblDLInvoiceBySubsidyInvoiceTransID untouched,
                ' even when both hold the same invoice.
                If Not (_tblDLInvoiceByInvoiceTransID Is value) Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoiceByInvoiceTransID
                    _tblDLInvoiceByInvoiceTransID = value
                    FixuptblDLInvoiceByInvoiceTransID(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoiceByInvoiceTransID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblDLInvoiceBySubsidyInvoiceTransID() As tblDLInvoice
            Get
                Return _tblDLInvoiceBySubsidyInvoiceTransID
            End Get
            Set(value As tblDLInvoice)
                If Not (_tblDLInvoiceBySubsidyInvoiceTransID Is value) Then
                    Dim previousValue As tblDLInvoice = _tblDLInvoiceBySubsidyInvoiceTransID
                    _tblDLInvoiceBySubsidyInvoiceTransID = value
                    FixuptblDLInvoiceBySubsidyInvoiceTransID(previousValue)
                    OnNavigationPropertyChanged("tblDLInvoiceBySubsidyInvoiceTransID")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblFunding() As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(value As tblFunding)
                If Not (_tblFunding Is value) Then
                    Dim previousValue As tblFunding = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblInternalBilling() As tblInternalBilling
            Get
                Return _tblInternalBilling
            End Get
            Set(value As tblInternalBilling)
                If Not (_tblInternalBilling Is value) Then
                    Dim previousValue As tblInternalBilling = _tblInternalBilling
                    _tblInternalBilling = value
                    FixuptblInternalBilling(previousValue)
                    OnNavigationPropertyChanged("tblInternalBilling")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblPupilTuition() As tblPupilTuition
            Get
                Return _tblPupilTuition
            End Get
            Set(value As tblPupilTuition)
                If Not (_tblPupilTuition Is value) Then
                    Dim previousValue As tblPupilTuition = _tblPupilTuition
                    _tblPupilTuition = value
                    FixuptblPupilTuition(previousValue)
                    OnNavigationPropertyChanged("tblPupilTuition")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblSubsidy() As tblSubsidy
            Get
                Return _tblSubsidy
            End Get
            Set(value As tblSubsidy)
                If Not (_tblSubsidy Is value) Then
                    Dim previousValue As tblSubsidy = _tblSubsidy
                    _tblSubsidy = value
                    FixuptblSubsidy(previousValue)
                    OnNavigationPropertyChanged("tblSubsidy")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblDebtor() As tblDebtor
            Get
                Return _tblDebtor
            End Get
            Set(value As tblDebtor)
                ' Setting this to Nothing also clears the Debtor key through FixuptblDebtor. By
                ' contrast, setting tblActivityRate, tblBillingPeriod or tblPupilTuition to
                ' Nothing keeps their keys.
                If Not (_tblDebtor Is value) Then
                    Dim previousValue As tblDebtor = _tblDebtor
                    _tblDebtor = value
                    FixuptblDebtor(previousValue)
                    OnNavigationPropertyChanged("tblDebtor")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblRemissionByRemission() As tblRemission
            Get
                Return _tblRemissionByRemission
            End Get
            Set(value As tblRemission)
                If Not (_tblRemissionByRemission Is value) Then
                    Dim previousValue As tblRemission = _tblRemissionByRemission
                    _tblRemissionByRemission = value
                    FixuptblRemissionByRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByRemission")
                End If
            End Set
        End Property
        
        <DataMember()>
        Public Property tblRemissionByPayerRemission() As tblRemission
            Get
                Return _tblRemissionByPayerRemission
            End Get
            Set(value As tblRemission)
                If Not (_tblRemissionByPayerRemission Is value) Then
                    Dim previousValue As tblRemission = _tblRemissionByPayerRemission
                    _tblRemissionByPayerRemission = value
                    FixuptblRemissionByPayerRemission(previousValue)
                    OnNavigationPropertyChanged("tblRemissionByPayerRemission")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Marks the object Modified for any scalar change unless it is Added or Deleted, which
        ''' keep their state; the tracker's enabled flag is not checked here. The event is raised
        ''' after the state change, so handlers see the new state.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        
        ''' <summary>
        ''' Navigation changes only notify; any state change comes from the key assignment made in
        ''' the matching fixup.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        
        ''' <summary>
        ''' Private, yet it still serves INotifyPropertyChanged, because Visual Basic lets a private
        ''' member implement an interface member. Listeners subscribe through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' NonSerialized only affects formatters that serialize fields. DataContractSerializer
        ''' reaches the tracker through the ChangeTracker data member instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created lazily on first read, so every access to ChangeTracker has a tracker,
                ' including those inside setters and the constructor. The deletion handler is
                ' added once per tracker created here.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Replacing the tracker unhooks the old one first, so a deletion signalled on a
                ' discarded tracker no longer clears this object's navigations. Assigning Nothing
                ' leaves no tracker until the next read creates one.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a move to Deleted acts: every navigation is set to Nothing. Through the fixups
            ' this takes the object out of each parent's child collection and resets the nullable
            ' keys, while the three non-nullable keys keep their values.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
        
        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. During that window the
        ''' key setters skip detaching parents and every fixup returns at once, so references and
        ''' collections stay exactly as the serializer sets them.
        ''' </summary>
        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub
        
        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Clears the flag before enabling tracking, so changes made after deserialization are
            ' recorded. Every deserialized object, including each Clone result, therefore starts
            ' with tracking on.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
        
        ''' <summary>
        ''' Each assignment runs its own fixup. So a parent loaded in two slots, such as one
        ''' tblRemission in both remission navigations, is removed from both of its child
        ''' collections.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblActivityRate = Nothing
            Me.tblBillingPeriod = Nothing
            Me.tblDLInvoiceByInvoiceTransID = Nothing
            Me.tblDLInvoiceBySubsidyInvoiceTransID = Nothing
            Me.tblFunding = Nothing
            Me.tblInternalBilling = Nothing
            Me.tblPupilTuition = Nothing
            Me.tblSubsidy = Nothing
            Me.tblDebtor = Nothing
            Me.tblRemissionByRemission = Nothing
            Me.tblRemissionByPayerRemission = Nothing
        End Sub
        
        
        ''' <summary>
        ''' Re-links this object after tblActivityRate changes: it leaves the old parent's
        ''' collection, joins the new parent's, copies the parent's key, then updates the tracker.
        ''' The Contains checks make each step idempotent, so a parent that already lists this
        ''' object does not get it twice.
        ''' </summary>
        Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
            ' Skipped entirely while deserializing, leaving collections and keys as read from the
            ' stream.
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            ' When the new parent is Nothing, ActivityRate is left as it was, so the old key
            ' stays; the nullable links below reset their keys instead.
            If Me.tblActivityRate IsNot Nothing Then
                If Not Me.tblActivityRate.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblActivityRate.tblPupilBillingPeriods.Add(Me)
                End If
                
                ' Goes through the tracked ActivityRate setter. Its equality check makes this a
                ' no-op when the key already matches, and its mismatch check cannot fire because
                ' the reference now holds this very parent.
                ActivityRate = Me.tblActivityRate.ActivityRate
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Bookkeeping for the reference itself. If the recorded original is the parent
                ' just assigned, the change has been undone and the entry is removed; otherwise
                ' the previous parent is handed to RecordOriginalValue. Example: moving from A to
                ' B passes A to the tracker, and if the tracker keeps A, moving back to A finds it
                ' and removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRate")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
                End If
                ' A newly attached parent that is not yet tracking has StartTracking called on it,
                ' so tracking spreads from this object to the parents it is linked to.
                If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblActivityRate.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Same steps as FixuptblActivityRate for the billing period link. BillingPeriod is
        ''' non-nullable and is left unchanged when the reference is cleared.
        ''' </summary>
        Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblBillingPeriod IsNot Nothing Then
                If Not Me.tblBillingPeriod.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblBillingPeriod.tblPupilBillingPeriods.Add(Me)
                End If
                
                BillingPeriod = Me.tblBillingPeriod.BillingPeriod
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                    ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
                End If
                If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblBillingPeriod.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Same steps plus a skipKeys switch: when the reference becomes Nothing, InvoiceTransID is
        ''' reset unless skipKeys is True. The parent collection is
        ''' tblPupilBillingPeriodByInvoiceTransID, because the invoice keeps a separate collection
        ''' for each of its two links.
        ''' </summary>
        Private Sub FixuptblDLInvoiceByInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriodByInvoiceTransID.Contains(Me) Then
                previousValue.tblPupilBillingPeriodByInvoiceTransID.Remove(Me)
            End If
            
            If tblDLInvoiceByInvoiceTransID IsNot Nothing Then
                If Not tblDLInvoiceByInvoiceTransID.tblPupilBillingPeriodByInvoiceTransID.Contains(Me) Then
                    tblDLInvoiceByInvoiceTransID.tblPupilBillingPeriodByInvoiceTransID.Add(Me)
                End If
                
                ' Copies the invoice's TransID; the nested setter's mismatch check passes because
                ' the reference already points at this invoice.
                InvoiceTransID = tblDLInvoiceByInvoiceTransID.TransID
            ElseIf Not skipKeys Then
                ' Reached when the invoice is detached, including a detach started by the
                ' InvoiceTransID setter itself. In that case the outer setter then overwrites this
                ' Nothing with its new value.
                InvoiceTransID = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceByInvoiceTransID") AndAlso ChangeTracker.OriginalValues("tblDLInvoiceByInvoiceTransID") Is tblDLInvoiceByInvoiceTransID Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoiceByInvoiceTransID")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoiceByInvoiceTransID", previousValue)
                End If
                If tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not tblDLInvoiceByInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLInvoiceByInvoiceTransID.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Twin of the invoice fixup above for the subsidy invoice link. It uses the invoice's
        ''' tblPupilBillingPeriodBySubsidyInvoiceTransID collection and the SubsidyInvoiceTransID
        ''' key.
        ''' </summary>
        Private Sub FixuptblDLInvoiceBySubsidyInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriodBySubsidyInvoiceTransID.Contains(Me) Then
                previousValue.tblPupilBillingPeriodBySubsidyInvoiceTransID.Remove(Me)
            End If
            
            If tblDLInvoiceBySubsidyInvoiceTransID IsNot Nothing Then
                If Not tblDLInvoiceBySubsidyInvoiceTransID.tblPupilBillingPeriodBySubsidyInvoiceTransID.Contains(Me) Then
                    tblDLInvoiceBySubsidyInvoiceTransID.tblPupilBillingPeriodBySubsidyInvoiceTransID.Add(Me)
                End If
                
                SubsidyInvoiceTransID = tblDLInvoiceBySubsidyInvoiceTransID.TransID
            ElseIf Not skipKeys Then
                SubsidyInvoiceTransID = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceBySubsidyInvoiceTransID") AndAlso ChangeTracker.OriginalValues("tblDLInvoiceBySubsidyInvoiceTransID") Is tblDLInvoiceBySubsidyInvoiceTransID Then
                    ChangeTracker.OriginalValues.Remove("tblDLInvoiceBySubsidyInvoiceTransID")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLInvoiceBySubsidyInvoiceTransID", previousValue)
                End If
                If tblDLInvoiceBySubsidyInvoiceTransID IsNot Nothing AndAlso Not tblDLInvoiceBySubsidyInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLInvoiceBySubsidyInvoiceTransID.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Funding link fixup: tblFunding.Funding supplies the key, and clearing the reference sets
        ''' Funding to Nothing unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblFunding(previousValue As tblFunding, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblFunding IsNot Nothing Then
                If Not Me.tblFunding.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblFunding.tblPupilBillingPeriods.Add(Me)
                End If
                
                Funding = Me.tblFunding.Funding
            ElseIf Not skipKeys Then
                Funding = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                    ChangeTracker.OriginalValues.Remove("tblFunding")
                Else
                    ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
                End If
                If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblFunding.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Internal billing link: the parent's TransID becomes SubsidyInternalBillingID, so the
        ''' key's name here and the parent's key name differ.
        ''' </summary>
        Private Sub FixuptblInternalBilling(previousValue As tblInternalBilling, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblInternalBilling IsNot Nothing Then
                If Not Me.tblInternalBilling.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblInternalBilling.tblPupilBillingPeriods.Add(Me)
                End If
                
                SubsidyInternalBillingID = Me.tblInternalBilling.TransID
            ElseIf Not skipKeys Then
                SubsidyInternalBillingID = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblInternalBilling") AndAlso ChangeTracker.OriginalValues("tblInternalBilling") Is Me.tblInternalBilling Then
                    ChangeTracker.OriginalValues.Remove("tblInternalBilling")
                Else
                    ChangeTracker.RecordOriginalValue("tblInternalBilling", previousValue)
                End If
                If Me.tblInternalBilling IsNot Nothing AndAlso Not Me.tblInternalBilling.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblInternalBilling.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Pupil tuition link. Like the activity rate and billing period fixups it takes no
        ''' skipKeys and never clears PupilTuitionID.
        ''' </summary>
        Private Sub FixuptblPupilTuition(previousValue As tblPupilTuition)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblPupilTuition IsNot Nothing Then
                If Not Me.tblPupilTuition.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblPupilTuition.tblPupilBillingPeriods.Add(Me)
                End If
                
                PupilTuitionID = Me.tblPupilTuition.PupilTuitionID
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") AndAlso ChangeTracker.OriginalValues("tblPupilTuition") Is Me.tblPupilTuition Then
                    ChangeTracker.OriginalValues.Remove("tblPupilTuition")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
                End If
                If Me.tblPupilTuition IsNot Nothing AndAlso Not Me.tblPupilTuition.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblPupilTuition.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Subsidy link: tblSubsidy.Subsidy is copied into Subsidy, which is cleared to Nothing
        ''' when the reference is removed unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblSubsidy(previousValue As tblSubsidy, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblSubsidy IsNot Nothing Then
                If Not Me.tblSubsidy.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblSubsidy.tblPupilBillingPeriods.Add(Me)
                End If
                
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
                    Me.tblSubsidy.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Debtor link. This is the fixup the Debtor setter re-enters when it detaches a mismatched
        ''' tblDebtor, because the cleared reference makes it assign Nothing.
        ''' </summary>
        Private Sub FixuptblDebtor(previousValue As tblDebtor, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriods.Contains(Me) Then
                previousValue.tblPupilBillingPeriods.Remove(Me)
            End If
            
            If Me.tblDebtor IsNot Nothing Then
                If Not Me.tblDebtor.tblPupilBillingPeriods.Contains(Me) Then
                    Me.tblDebtor.tblPupilBillingPeriods.Add(Me)
                End If
                
                Debtor = Me.tblDebtor.Debtor
            ElseIf Not skipKeys Then
                Debtor = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                    ChangeTracker.OriginalValues.Remove("tblDebtor")
                Else
                    ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
                End If
                If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblDebtor.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Remission link through the parent's tblPupilBillingPeriodByRemission collection; the
        ''' parent's Remission key is copied into this object's Remission.
        ''' </summary>
        Private Sub FixuptblRemissionByRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriodByRemission.Contains(Me) Then
                previousValue.tblPupilBillingPeriodByRemission.Remove(Me)
            End If
            
            If tblRemissionByRemission IsNot Nothing Then
                If Not tblRemissionByRemission.tblPupilBillingPeriodByRemission.Contains(Me) Then
                    tblRemissionByRemission.tblPupilBillingPeriodByRemission.Add(Me)
                End If
                
                Remission = tblRemissionByRemission.Remission
            ElseIf Not skipKeys Then
                Remission = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByRemission") Is tblRemissionByRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByRemission", previousValue)
                End If
                If tblRemissionByRemission IsNot Nothing AndAlso Not tblRemissionByRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByRemission.StartTracking()
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Payer remission link: it also reads the parent's Remission key, but stores it in
        ''' PayerRemission and uses tblPupilBillingPeriodByPayerRemission. So one tblRemission can
        ''' serve as both links at once and list this object in both collections.
        ''' </summary>
        Private Sub FixuptblRemissionByPayerRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            
            If previousValue IsNot Nothing AndAlso previousValue.tblPupilBillingPeriodByPayerRemission.Contains(Me) Then
                previousValue.tblPupilBillingPeriodByPayerRemission.Remove(Me)
            End If
            
            If tblRemissionByPayerRemission IsNot Nothing Then
                If Not tblRemissionByPayerRemission.tblPupilBillingPeriodByPayerRemission.Contains(Me) Then
                    tblRemissionByPayerRemission.tblPupilBillingPeriodByPayerRemission.Add(Me)
                End If
                
                PayerRemission = tblRemissionByPayerRemission.Remission
            ElseIf Not skipKeys Then
                PayerRemission = Nothing
            End If
            
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Entries are kept under the navigation name, apart from the PayerRemission entry
                ' the key setter records, so the reference and the key each have their own
                ' original-value entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemission") AndAlso ChangeTracker.OriginalValues("tblRemissionByPayerRemission") Is tblRemissionByPayerRemission Then
                    ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemission")
                Else
                    ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemission", previousValue)
                End If
                If tblRemissionByPayerRemission IsNot Nothing AndAlso Not tblRemissionByPayerRemission.ChangeTracker.ChangeTrackingEnabled Then
                    tblRemissionByPayerRemission.StartTracking()
                End If
            End If
        End Sub
    End Class
    
End Namespace
