' Holds one group member's billing record for a period. It carries the money amounts and the
' status text, plus keys that link it to a billing period, group member, debtor, activity rate,
' funding, sponsor, two invoices and two remissions, each also reachable as an object reference.
' Key setters and navigation setters call into each other through the Fixup methods, so setting
' either side updates the other, moves this record between the related records' collections and
' logs original values in the shared ObjectChangeTracker. The tracker is created on first use, and
' its ObjectStateChanging event clears every link when the record becomes Deleted. While
' DataContractSerializer reads a copy, the IsDeserializing flag switches the cross-checks and
' fixups off, and the OnDeserialized callback switches tracking on afterwards.
Namespace Models
''' <summary>
''' A billing-period record with change tracking. Each key setter records its original value and
''' drops a related record whose key no longer matches. Each navigation setter keeps the related
''' record's collection, this record's key and the tracked originals in step.
''' </summary>
<System.Serializable()>
<System.Runtime.Serialization.DataContractAttribute(IsReference:=True)>
<System.Runtime.Serialization.KnownType(GetType(tblBillingPeriod))>
<System.Runtime.Serialization.KnownType(GetType(tblDLInvoice))>
<System.Runtime.Serialization.KnownType(GetType(tblFunding))>
<System.Runtime.Serialization.KnownType(GetType(tblGroupMember))>
<System.Runtime.Serialization.KnownType(GetType(tblSponsor))>
<System.Runtime.Serialization.KnownType(GetType(tblActivityRate))>
<System.Runtime.Serialization.KnownType(GetType(tblDebtor))>
<System.Runtime.Serialization.KnownType(GetType(tblRemission))>
Public Class tblGroupMemberBillingPeriod
    Inherits System.Object
    Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment goes through the public setter, so the first one reads ChangeTracker and
    ''' creates the tracker. A setter only acts when the value differs from its field, so the
    ''' Nothing and Decimal.Zero assignments to fields that already hold those defaults are skipped.
    ''' Only the new Guid key, Status "R", and the empty CalculationDsc and BillingNarrative change
    ''' a field here, because Nothing and "" are not equal. DataContractSerializer does not run this
    ''' constructor, so a deserialized copy takes its values from the data alone.
    ''' </summary>
    Public Sub New()
        ' Guid.NewGuid differs from the empty default, so the key setter runs its tracking check
        ' here. It throws only if the tracker is already enabled and not in the Added state.
        GroupMemberBillingPeriod = Guid.NewGuid()
        GroupMemberID = Nothing
        BillingPeriod = Nothing
        BillingFromDate = BillingFromDate
        Charge = Decimal.Zero
        PayerRemissionAmt = Decimal.Zero
        RemissionAmt = Decimal.Zero
        SponsorAmt = Decimal.Zero
        SiblingDiscountAmt = Decimal.Zero
        EnrolmentFee = Decimal.Zero
        MultiMemberDiscount = Decimal.Zero
        GoodsValue = Decimal.Zero
        VATValue = Decimal.Zero
        ' Object.Equals(Nothing, "R") is False, so this records Nothing as the original Status and
        ' raises PropertyChanged for it.
        Status = "R"
        CalculationDsc = ""
        BillingNarrative = ""
        Debtor = Nothing
        ActivityRate = Nothing
        PayerRemission = Nothing
        Remission = Nothing
        Sponsor = Nothing
        SponsorInvoiceTransID = Nothing
        InvoiceTransID = Nothing
        CoachFee = Decimal.Zero
    End Sub

#Region "Primitive Properties"
    ''' <summary>
    ''' The display properties are plain auto-properties. They travel with the data contract, but
    ''' they record no original value and raise no change notification, so editing them never marks
    ''' the record Modified.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PayerName As String

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RemissionDsc As String

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SponsorDsc As String

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property BillingPeriodDsc As String

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property BillingPeriodYear As Short

    ''' <summary>
    ''' Byte limits the period number to 0–255.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property BillingPeriodNo As Byte

    ''' <summary>
    ''' Identity used by the change tracker; it is the same Guid as GroupMemberBillingPeriod.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' Reads the backing field directly, so fetching the identity has no tracking side effects
        ' and creates no tracker.
        Return _groupMemberBillingPeriod
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' The same fixed label is returned for every instance. It depends on no field of the
        ' record.
        Return "Group Member Billing Period"
    End Function

    ''' <summary>
    ''' Names of the stored link keys and value properties. The record's own key and the
    ''' display-only properties (PayerName, RemissionDsc, SponsorDsc, BillingPeriodDsc,
    ''' BillingPeriodYear, BillingPeriodNo) are not listed.
    ''' </summary>
    Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new list is built on each call, so a caller may change the returned list without
        ' affecting later calls. It holds 24 names. CoachFee comes after MultiMemberDiscount,
        ' unlike the constructor's order. Funding is listed even though the constructor never
        ' assigns it.
        Dim result As New System.Collections.Generic.List(Of String)
        result.Add("GroupMemberID")
        result.Add("BillingPeriod")
        result.Add("BillingFromDate")
        result.Add("Charge")
        result.Add("PayerRemissionAmt")
        result.Add("RemissionAmt")
        result.Add("SponsorAmt")
        result.Add("SiblingDiscountAmt")
        result.Add("EnrolmentFee")
        result.Add("MultiMemberDiscount")
        result.Add("CoachFee")
        result.Add("GoodsValue")
        result.Add("VATValue")
        result.Add("Status")
        result.Add("CalculationDsc")
        result.Add("BillingNarrative")
        result.Add("Debtor")
        result.Add("ActivityRate")
        result.Add("PayerRemission")
        result.Add("Remission")
        result.Add("Sponsor")
        result.Add("SponsorInvoiceTransID")
        result.Add("InvoiceTransID")
        result.Add("Funding")
        Return result
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matched case-insensitively after ToLower; a Nothing name throws NullReferenceException.
        ' The names are key properties, not navigation properties. Both invoice keys map to
        ' tblDLInvoice, and both remission keys map to tblRemission. Unknown names return Nothing.
        Dim lookup As String = ForeignKeyPropertyName.ToLower()

        Select Case lookup
            Case "billingperiod"
                Return GetType(Models.tblBillingPeriod)
            Case "sponsorinvoicetransid"
                Return GetType(Models.tblDLInvoice)
            Case "invoicetransid"
                Return GetType(Models.tblDLInvoice)
            Case "funding"
                Return GetType(Models.tblFunding)
            Case "groupmemberid"
                Return GetType(Models.tblGroupMember)
            Case "sponsor"
                Return GetType(Models.tblSponsor)
            Case "activityrate"
                Return GetType(Models.tblActivityRate)
            Case "debtor"
                Return GetType(Models.tblDebtor)
            Case "remission"
                Return GetType(Models.tblRemission)
            Case "payerremission"
                Return GetType(Models.tblRemission)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' A fixed plural name, the same for every instance.
        Return "tblGroupMemberBillingPeriods"
    End Function

    ''' <summary>
    ''' Returns False for any entity and changes nothing, since this class has no collection
    ''' properties of its own. Entity must not be Nothing, because GetType is called on it first and
    ''' would throw NullReferenceException.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim childType = Entity.GetType()

        Return False
    End Function

    ''' <summary>
    ''' Behaves like AddEntityToCollection: it returns False, removes nothing and throws on a
    ''' Nothing Entity when GetType is called.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim childType = Entity.GetType()

        Return False
    End Function

    ''' <summary>
    ''' Deep copy made by a round trip through DataContractSerializer. Navigation properties and
    ''' ChangeTracker are data members, so reachable related records and the tracking state are
    ''' copied as well. IsReference:=True on the contract writes shared references and cycles (this
    ''' record inside a parent's collection) once, instead of failing on the cycle. The copy comes
    ''' back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The serializer is built for this exact type. The KnownType attributes on the class let
        ' it write and read the related record types held in the navigation properties.
        Dim ser As New System.Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblGroupMemberBillingPeriod))

        Using stream As System.IO.Stream = New System.IO.MemoryStream()
            ' Writing fires no deserialization callbacks on Me, so this record's IsDeserializing
            ' flag stays False. Only the copy being read back goes through OnDeserializingMethod
            ' and OnDeserializedMethod.
            ser.WriteObject(stream, Me)
            ' Rewind so ReadObject starts at the first byte written.
            stream.Position = 0
            ' ReadObject builds a new object graph, so the copy and its related records are
            ' separate instances from Me and the records Me points to. DirectCast succeeds because
            ' the root that was written is this type. The Using block disposes the stream after
            ' the result is produced.
            Return DirectCast(ser.ReadObject(stream), Models.tblGroupMemberBillingPeriod)
        End Using
    End Function
#End Region
    Private _groupMemberBillingPeriod As Guid
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property GroupMemberBillingPeriod() As Guid
        Get
            Return _groupMemberBillingPeriod
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_groupMemberBillingPeriod, value) Then
                ' The key may only be replaced while tracking is off or the record is still Added.
                ' In any other tracked state a change throws, and the field is left unchanged.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    ' Nothing has been recorded and no event has been raised when this throws.
                    ' This key has no related-record check, because none of the navigation
                    ' properties is matched against it.
                    Throw New InvalidOperationException("The property 'GroupMemberBillingPeriod' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If

                ' Unlike the other keys, this setter records no original value, so changing the
                ' key in the Added state leaves no entry in OriginalValues. OnPropertyChanged then
                ' keeps Added as Added.
                _groupMemberBillingPeriod = value
                OnPropertyChanged("GroupMemberBillingPeriod")
            End If
        End Set
    End Property
    Private _groupMemberID As Guid
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property GroupMemberID() As Guid
        Get
            Return _groupMemberID
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_groupMemberID, value) Then
                ' The old key is handed to the tracker before the field is overwritten. This
                ' happens even while deserializing, because IsDeserializing only skips the link
                ' check below.
                ChangeTracker.RecordOriginalValue("GroupMemberID", _groupMemberID)
                ' While deserializing, keys and navigation properties are read in serializer
                ' order, so a key may arrive before or after its related record. Skipping the
                ' check keeps a freshly read reference from being dropped by a key that does not
                ' match it yet.
                If Not IsDeserializing Then
                    ' Only a related record carrying a different key is detached. Assigning the
                    ' key it already has keeps the link.
                    If Me.tblGroupMember IsNot Nothing AndAlso Not Object.Equals(Me.tblGroupMember.GroupMemberID, value) Then
                        ' Clearing runs FixuptblGroupMember, which takes this record out of the
                        ' old member's collection. GroupMemberID is a non-nullable Guid, so the
                        ' fixup writes no key back, and the field is set once, by the assignment
                        ' after this block. Example: linked to member M whose key is g1, assigning
                        ' g2 detaches M and leaves GroupMemberID equal to g2.
                        Me.tblGroupMember = Nothing
                    End If
                End If
                _groupMemberID = value
                OnPropertyChanged("GroupMemberID")
            End If
        End Set
    End Property
    Private _billingPeriod As Guid
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingPeriod() As Guid
        Get
            Return _billingPeriod
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_billingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                If Not IsDeserializing Then
                    If Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value) Then
                        ' The same rule as GroupMemberID applies here. A billing period whose key
                        ' differs from the new value is detached and removed from its collection,
                        ' and then the non-nullable key is written once.
                        Me.tblBillingPeriod = Nothing
                    End If
                End If
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    Private _billingFromDate As Date
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingFromDate() As Date
        Get
            Return _billingFromDate
        End Get
        Set(ByVal value As Date)
            ' A plain value with no linked record. Object.Equals compares the two boxed Dates by
            ' value, so assigning an equal date records nothing.
            If Not Object.Equals(_billingFromDate, value) Then
                ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)
                _billingFromDate = value
                OnPropertyChanged("BillingFromDate")
            End If
        End Set
    End Property
    Private _charge As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Charge() As Decimal
        Get
            Return _charge
        End Get
        Set(ByVal value As Decimal)
            ' The amount setters from here down to VATValue all follow this pattern. Object.Equals
            ' compares boxed Decimals by numeric value, so assigning 1.00 over 1.0 counts as no
            ' change: nothing is recorded and the state stays as it was.
            If Not Object.Equals(_charge, value) Then
                ChangeTracker.RecordOriginalValue("Charge", _charge)
                _charge = value
                OnPropertyChanged("Charge")
            End If
        End Set
    End Property
    Private _payerRemissionAmt As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property PayerRemissionAmt() As Decimal
        Get
            Return _payerRemissionAmt
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_payerRemissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemissionAmt", _payerRemissionAmt)
                _payerRemissionAmt = value
                OnPropertyChanged("PayerRemissionAmt")
            End If
        End Set
    End Property
    Private _remissionAmt As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property RemissionAmt() As Decimal
        Get
            Return _remissionAmt
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_remissionAmt, value) Then
                ChangeTracker.RecordOriginalValue("RemissionAmt", _remissionAmt)
                _remissionAmt = value
                OnPropertyChanged("RemissionAmt")
            End If
        End Set
    End Property
    Private _sponsorAmt As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property SponsorAmt() As Decimal
        Get
            Return _sponsorAmt
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_sponsorAmt, value) Then
                ChangeTracker.RecordOriginalValue("SponsorAmt", _sponsorAmt)
                _sponsorAmt = value
                OnPropertyChanged("SponsorAmt")
            End If
        End Set
    End Property
    Private _siblingDiscountAmt As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property SiblingDiscountAmt() As Decimal
        Get
            Return _siblingDiscountAmt
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_siblingDiscountAmt, value) Then
                ChangeTracker.RecordOriginalValue("SiblingDiscountAmt", _siblingDiscountAmt)
                _siblingDiscountAmt = value
                OnPropertyChanged("SiblingDiscountAmt")
            End If
        End Set
    End Property
    Private _enrolmentFee As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property EnrolmentFee() As Decimal
        Get
            Return _enrolmentFee
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_enrolmentFee, value) Then
                ChangeTracker.RecordOriginalValue("EnrolmentFee", _enrolmentFee)
                _enrolmentFee = value
                OnPropertyChanged("EnrolmentFee")
            End If
        End Set
    End Property
    Private _multiMemberDiscount As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property MultiMemberDiscount() As Decimal
        Get
            Return _multiMemberDiscount
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_multiMemberDiscount, value) Then
                ChangeTracker.RecordOriginalValue("MultiMemberDiscount", _multiMemberDiscount)
                _multiMemberDiscount = value
                OnPropertyChanged("MultiMemberDiscount")
            End If
        End Set
    End Property
    Private _coachFee As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property CoachFee() As Decimal
        Get
            Return _coachFee
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_coachFee, value) Then
                ChangeTracker.RecordOriginalValue("CoachFee", _coachFee)
                _coachFee = value
                OnPropertyChanged("CoachFee")
            End If
        End Set
    End Property
    Private _goodsValue As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property GoodsValue() As Decimal
        Get
            Return _goodsValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_goodsValue, value) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property
    Private _vATValue As Decimal
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property VATValue() As Decimal
        Get
            Return _vATValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_vATValue, value) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property
    Private _status As String
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            ' Strings are compared by value, so assigning an equal string held in another instance
            ' records nothing. Nothing and "" count as different values.
            If Not Object.Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _calculationDsc As String
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property CalculationDsc() As String
        Get
            Return _calculationDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_calculationDsc, value) Then
                ChangeTracker.RecordOriginalValue("CalculationDsc", _calculationDsc)
                _calculationDsc = value
                OnPropertyChanged("CalculationDsc")
            End If
        End Set
    End Property
    Private _billingNarrative As String
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property BillingNarrative() As String
        Get
            Return _billingNarrative
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_billingNarrative, value) Then
                ChangeTracker.RecordOriginalValue("BillingNarrative", _billingNarrative)
                _billingNarrative = value
                OnPropertyChanged("BillingNarrative")
            End If
        End Set
    End Property
    Private _debtor As Guid
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Debtor() As Guid
        Get
            Return _debtor
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    ' The same detach rule as GroupMemberID applies here. Debtor is a non-nullable
                    ' Guid, so FixuptblDebtor writes no key when the link is cleared, and the new
                    ' key is assigned once below.
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _activityRate As Guid
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property ActivityRate() As Guid
        Get
            Return _activityRate
        End Get
        Set(ByVal value As Guid)
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    If Me.tblActivityRate IsNot Nothing AndAlso Not Object.Equals(Me.tblActivityRate.ActivityRate, value) Then
                        ' Works like Debtor: a rate whose ActivityRate differs from the new key is
                        ' detached, and the required key is then written only by this setter.
                        Me.tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _payerRemission As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property PayerRemission() As Guid?
        Get
            Return _payerRemission
        End Get
        Set(ByVal value As Guid?)
            ' Object.Equals on two Guid? values that both lack a value compares two boxed Nothings
            ' and returns True, so assigning Nothing over Nothing does nothing.
            If Not Object.Equals(_payerRemission, value) Then
                ChangeTracker.RecordOriginalValue("PayerRemission", _payerRemission)
                If Not IsDeserializing Then
                    ' The PayerRemission key is checked against the Remission key of
                    ' tblRemissionByPayerRemission, a separate reference from
                    ' tblRemissionByRemission.
                    If tblRemissionByPayerRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByPayerRemission.Remission, value) Then
                        ' Clearing runs FixuptblRemissionByPayerRemission, which writes
                        ' PayerRemission = Nothing back into this setter before the outer call
                        ' finishes. The inner call records the old key and stores Nothing. The
                        ' assignment below then stores the requested value over it.
                        tblRemissionByPayerRemission = Nothing
                    End If
                End If
                _payerRemission = value
                OnPropertyChanged("PayerRemission")
            End If
        End Set
    End Property
    Private _remission As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Remission() As Guid?
        Get
            Return _remission
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If tblRemissionByRemission IsNot Nothing AndAlso Not Object.Equals(tblRemissionByRemission.Remission, value) Then
                        ' The Remission key is checked only against tblRemissionByRemission. A
                        ' record attached through tblRemissionByPayerRemission is left in place,
                        ' even when it is the same tblRemission instance.
                        tblRemissionByRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    Private _sponsor As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Sponsor() As Guid?
        Get
            Return _sponsor
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(_sponsor, value) Then
                ChangeTracker.RecordOriginalValue("Sponsor", _sponsor)
                If Not IsDeserializing Then
                    If Me.tblSponsor IsNot Nothing AndAlso Not Object.Equals(Me.tblSponsor.Sponsor, value) Then
                        ' Example: this record is linked to sponsor S whose Sponsor is g1, and g2
                        ' is assigned. Clearing tblSponsor runs FixuptblSponsor, which removes
                        ' this record from S's collection. With no sponsor attached, the fixup
                        ' re-enters this setter with Nothing, which records g1 and stores Nothing.
                        ' The line below then stores g2, so PropertyChanged for Sponsor is raised
                        ' twice and the final key is g2.
                        Me.tblSponsor = Nothing
                    End If
                End If
                _sponsor = value
                OnPropertyChanged("Sponsor")
            End If
        End Set
    End Property
    Private _sponsorInvoiceTransID As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property SponsorInvoiceTransID() As Guid?
        Get
            Return _sponsorInvoiceTransID
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(_sponsorInvoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("SponsorInvoiceTransID", _sponsorInvoiceTransID)
                If Not IsDeserializing Then
                    ' The invoice is matched on its TransID. Only this link is checked, and
                    ' tblDLInvoiceByInvoiceTransID is left alone even if it holds the same
                    ' invoice.
                    If tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(tblDLInvoiceBySponsorInvoiceTransID.TransID, value) Then
                        tblDLInvoiceBySponsorInvoiceTransID = Nothing
                    End If
                End If
                _sponsorInvoiceTransID = value
                OnPropertyChanged("SponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _invoiceTransID As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property InvoiceTransID() As Guid?
        Get
            Return _invoiceTransID
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(_invoiceTransID, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                If Not IsDeserializing Then
                    ' Mirrors SponsorInvoiceTransID, but checks only the InvoiceTransID link, also
                    ' through the invoice's TransID.
                    If tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Object.Equals(tblDLInvoiceByInvoiceTransID.TransID, value) Then
                        tblDLInvoiceByInvoiceTransID = Nothing
                    End If
                End If
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property
    Private _funding As Guid?
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property Funding() As Guid?
        Get
            Return _funding
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(_funding, value) Then
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    ' The constructor does not set Funding, so it starts as Nothing. Assigning a
                    ' value that differs from the attached record's Funding detaches it through
                    ' FixuptblFunding, which re-enters this setter with Nothing before the final
                    ' value is stored.
                    If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                        Me.tblFunding = Nothing
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property

#Region "Navigation Properties"
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblBillingPeriod As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set
            ' Compared by reference: reassigning the same instance does nothing, while a different
            ' instance with the same key still runs the fixup.
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                ' The field is set before the fixup, so the fixup sees the new record in
                ' tblBillingPeriod and the old one in previousValue.
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                ' Raised after the fixup, so listeners see the collections and the key already
                ' updated. Any PropertyChanged for the key itself has been raised before this one.
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property
    Private _tblBillingPeriod As tblBillingPeriod
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblDLInvoiceBySponsorInvoiceTransID As tblDLInvoice
        Get
            Return _tblDLInvoiceBySponsorInvoiceTransID
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDLInvoiceBySponsorInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceBySponsorInvoiceTransID
                _tblDLInvoiceBySponsorInvoiceTransID = value
                ' Passing False means that clearing this link also clears SponsorInvoiceTransID.
                FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue, False)
                OnNavigationPropertyChanged("tblDLInvoiceBySponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblDLInvoiceBySponsorInvoiceTransID As tblDLInvoice
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblDLInvoiceByInvoiceTransID As tblDLInvoice
        Get
            Return _tblDLInvoiceByInvoiceTransID
        End Get
        Set
            ' Follows the same sequence as the sponsor invoice link, but uses the InvoiceTransID
            ' key and the invoice's tblGroupMemberBillingPeriodByInvoiceTransID collection. If
            ' both links point at one invoice, this record is listed in both of its collections.
            If Not Object.ReferenceEquals(_tblDLInvoiceByInvoiceTransID, value) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoiceByInvoiceTransID
                _tblDLInvoiceByInvoiceTransID = value
                FixuptblDLInvoiceByInvoiceTransID(previousValue, False)
                OnNavigationPropertyChanged("tblDLInvoiceByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblDLInvoiceByInvoiceTransID As tblDLInvoice
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblFunding As tblFunding
        Get
            Return _tblFunding
        End Get
        Set
            ' The fixup receives False, so detaching the funding record also sets the Funding key
            ' to Nothing through its setter.
            If Not Object.ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue, False)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblGroupMember As tblGroupMember
        Get
            Return _tblGroupMember
        End Get
        Set
            ' FixuptblGroupMember has no skipKeys parameter. Its key is a non-nullable Guid that
            ' is left as it is when the member is detached.
            If Not Object.ReferenceEquals(_tblGroupMember, value) Then
                Dim previousValue As tblGroupMember = _tblGroupMember
                _tblGroupMember = value
                FixuptblGroupMember(previousValue)
                OnNavigationPropertyChanged("tblGroupMember")
            End If
        End Set
    End Property
    Private _tblGroupMember As tblGroupMember
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblSponsor As tblSponsor
        Get
            Return _tblSponsor
        End Get
        Set
            If Not Object.ReferenceEquals(_tblSponsor, value) Then
                Dim previousValue As tblSponsor = _tblSponsor
                _tblSponsor = value
                FixuptblSponsor(previousValue, False)
                OnNavigationPropertyChanged("tblSponsor")
            End If
        End Set
    End Property
    Private _tblSponsor As tblSponsor
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblActivityRate As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set
            If Not Object.ReferenceEquals(_tblActivityRate, value) Then
                Dim previousValue As tblActivityRate = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblDebtor As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblRemissionByRemission As tblRemission
        Get
            Return _tblRemissionByRemission
        End Get
        Set
            ' Both remission links hold tblRemission records but use separate collections on the
            ' remission: tblGroupMemberBillingPeriodByRemission for this link and
            ' tblGroupMemberBillingPeriodByPayerRemission for the other.
            If Not Object.ReferenceEquals(_tblRemissionByRemission, value) Then
                Dim previousValue As tblRemission = _tblRemissionByRemission
                _tblRemissionByRemission = value
                FixuptblRemissionByRemission(previousValue, False)
                OnNavigationPropertyChanged("tblRemissionByRemission")
            End If
        End Set
    End Property
    Private _tblRemissionByRemission As tblRemission
    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property tblRemissionByPayerRemission As tblRemission
        Get
            Return _tblRemissionByPayerRemission
        End Get
        Set
            If Not Object.ReferenceEquals(_tblRemissionByPayerRemission, value) Then
                Dim previousValue As tblRemission = _tblRemissionByPayerRemission
                _tblRemissionByPayerRemission = value
                FixuptblRemissionByPayerRemission(previousValue, False)
                OnNavigationPropertyChanged("tblRemissionByPayerRemission")
            End If
        End Set
    End Property
    Private _tblRemissionByPayerRemission As tblRemission
#End Region

#Region "ChangeTracking"
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are kept, so an edit never turns a new record into an update or
        ' revives a deleted one. Any other state becomes Modified.
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised after the state update, so a handler that reads ChangeTracker.State already sees
        ' Modified where it applies. With no subscribers, RaiseEvent does nothing.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify. State changes come from the key setters that the Fixup
    ''' methods call.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' A private event implementing the interface: listeners can subscribe only through an
    ''' INotifyPropertyChanged reference.
    ''' </summary>
    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Skipped by field-based serialization under Serializable. The data contract carries the
    ''' tracker through the ChangeTracker property instead.
    ''' </summary>
    <System.NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <System.Runtime.Serialization.DataMemberAttribute()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read, so the getter never returns Nothing. Setting Nothing just
            ' makes the next read create a fresh tracker.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                ' The handler is attached as soon as the tracker is created. A state change to
                ' Deleted therefore clears the links on a lazily created tracker as well.
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Unhook the old tracker so its state changes can no longer clear this record's
            ' navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' During deserialization this setter receives the tracker read from the data. The
            ' copy's handler is therefore hooked to its own tracker and not to the source
            ' record's.
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Deleting the record detaches it from every related record. Clearing each navigation
        ' property removes it from the parent's collection and, for the optional links, empties
        ' the key. The required keys GroupMemberID, BillingPeriod, ActivityRate and Debtor keep
        ' their values.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Defaults to False, so fixups and link checks run unless a deserialization is in progress.
    ''' </summary>
    Private _isDeserializing As Boolean
    ''' <summary>
    ''' Protected so a subclass can test it; only the serialization callbacks set it.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    ''' <summary>
    ''' DataContractSerializer calls this before it sets any data member of the new instance, and it
    ''' does not run Sub New. Raising the flag here covers every key and navigation setter it calls
    ''' afterwards.
    ''' </summary>
    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Suppresses the key/navigation cross-checks and all Fixup methods until
        ' OnDeserializedMethod clears the flag.
        Me.IsDeserializing = True
    End Sub

    <System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The flag is cleared before tracking is switched on. The ChangeTracker read below and any
        ' later edits then run the key checks and fixups normally. If the data carried no tracker,
        ' the getter creates one here.
        Me.IsDeserializing = False
        ' Tracking is switched on for every deserialized copy, including the result of Clone, so
        ' changes made after loading are recorded.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable so a subclass can clear further links. Each assignment runs the matching Fixup
    ''' method, which also updates the related record's collection.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Each assignment detaches one link. A link that is already Nothing fails its setter's
        ' reference check and is skipped, so a second call does no further work.
        tblBillingPeriod = Nothing
        tblDLInvoiceBySponsorInvoiceTransID = Nothing
        tblDLInvoiceByInvoiceTransID = Nothing
        tblFunding = Nothing
        tblGroupMember = Nothing
        tblSponsor = Nothing
        tblActivityRate = Nothing
        tblDebtor = Nothing
        tblRemissionByRemission = Nothing
        tblRemissionByPayerRemission = Nothing
    End Sub

    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        ' Skipped while deserializing, so reading a link back does not rewrite keys, collections
        ' or original values.
        If Me.IsDeserializing Then
            Return
        End If

        ' Take this record out of the old parent's collection first, so it is not listed under two
        ' billing periods.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            ' The Contains guard keeps the record from being listed twice when the parent already
            ' holds it.
            If Not Me.tblBillingPeriod.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblBillingPeriod.tblGroupMemberBillingPeriods.Add(Me)
            End If

            ' Writing the key through its public setter is what records the old key and marks the
            ' record Modified. It does not loop back here: the key setter only clears
            ' tblBillingPeriod when the new key differs from the attached record's key, and at
            ' this point they match. BillingPeriod is a non-nullable Guid, so there is no Else
            ' branch, and detaching the billing period leaves the last key in place.
            Me.BillingPeriod = Me.tblBillingPeriod.BillingPeriod
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original is the very instance now attached, the link has been put
            ' back. For example, with A → B → A the first change records A, and the second finds A
            ' again and drops the entry, so the link no longer counts as changed.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso Me.ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                Me.ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If

            ' A newly attached related record starts tracking along with this one, so its later
            ' changes are recorded too.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDLInvoiceBySponsorInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Same steps as FixuptblBillingPeriod, applied to the invoice's
        ' tblGroupMemberBillingPeriodBySponsorInvoiceTransID collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Remove(Me)
        End If

        If Me.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing Then
            If Not Me.tblDLInvoiceBySponsorInvoiceTransID.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Contains(Me) Then
                Me.tblDLInvoiceBySponsorInvoiceTransID.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Add(Me)
            End If

            ' Writing through the setter records the old key and marks the record changed. The
            ' setter's link check passes because the attached invoice's TransID is the value being
            ' written.
            Me.SponsorInvoiceTransID = Me.tblDLInvoiceBySponsorInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            ' By the time this runs, the navigation field is already Nothing. The key setter
            ' therefore skips its own link check and only records the old TransID and empties the
            ' key.
            Me.SponsorInvoiceTransID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceBySponsorInvoiceTransID") AndAlso Me.ChangeTracker.OriginalValues("tblDLInvoiceBySponsorInvoiceTransID") Is Me.tblDLInvoiceBySponsorInvoiceTransID Then
                Me.ChangeTracker.OriginalValues.Remove("tblDLInvoiceBySponsorInvoiceTransID")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDLInvoiceBySponsorInvoiceTransID", previousValue)
            End If

            If Me.tblDLInvoiceBySponsorInvoiceTransID IsNot Nothing AndAlso Not Me.tblDLInvoiceBySponsorInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoiceBySponsorInvoiceTransID.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDLInvoiceByInvoiceTransID(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Removal from the old invoice affects only its sponsor-invoice collection when called
        ' from the other link's fixup, and only its invoice collection here. The two collections
        ' are kept apart.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriodByInvoiceTransID.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriodByInvoiceTransID.Remove(Me)
        End If

        If Me.tblDLInvoiceByInvoiceTransID IsNot Nothing Then
            If Not Me.tblDLInvoiceByInvoiceTransID.tblGroupMemberBillingPeriodByInvoiceTransID.Contains(Me) Then
                Me.tblDLInvoiceByInvoiceTransID.tblGroupMemberBillingPeriodByInvoiceTransID.Add(Me)
            End If

            Me.InvoiceTransID = Me.tblDLInvoiceByInvoiceTransID.TransID
        ElseIf Not skipKeys Then
            Me.InvoiceTransID = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDLInvoiceByInvoiceTransID") AndAlso Me.ChangeTracker.OriginalValues("tblDLInvoiceByInvoiceTransID") Is Me.tblDLInvoiceByInvoiceTransID Then
                Me.ChangeTracker.OriginalValues.Remove("tblDLInvoiceByInvoiceTransID")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDLInvoiceByInvoiceTransID", previousValue)
            End If

            If Me.tblDLInvoiceByInvoiceTransID IsNot Nothing AndAlso Not Me.tblDLInvoiceByInvoiceTransID.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoiceByInvoiceTransID.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblFunding(previousValue As tblFunding, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblFunding IsNot Nothing Then
            If Not Me.tblFunding.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblFunding.tblGroupMemberBillingPeriods.Add(Me)
            End If

            Me.Funding = Me.tblFunding.Funding
        ElseIf Not skipKeys Then
            ' tblFunding is already Nothing when this runs, so the Funding setter records the old
            ' key and stores Nothing without trying to detach anything.
            Me.Funding = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso Me.ChangeTracker.OriginalValues("tblFunding") Is Me.tblFunding Then
                Me.ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If

            If Me.tblFunding IsNot Nothing AndAlso Not Me.tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblFunding.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblGroupMember(previousValue As tblGroupMember)
        If Me.IsDeserializing Then
            Return
        End If

        ' The member's tblGroupMemberBillingPeriods collection belongs to the group member, not to
        ' the billing period's collection of the same name. Each link updates only its own parent.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblGroupMember IsNot Nothing Then
            If Not Me.tblGroupMember.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblGroupMember.tblGroupMemberBillingPeriods.Add(Me)
            End If

            ' GroupMemberID is a non-nullable Guid, so there is no Else branch, and detaching the
            ' group member keeps the last key.
            Me.GroupMemberID = Me.tblGroupMember.GroupMemberID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblGroupMember") AndAlso Me.ChangeTracker.OriginalValues("tblGroupMember") Is Me.tblGroupMember Then
                Me.ChangeTracker.OriginalValues.Remove("tblGroupMember")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblGroupMember", previousValue)
            End If

            If Me.tblGroupMember IsNot Nothing AndAlso Not Me.tblGroupMember.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblGroupMember.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblSponsor(previousValue As tblSponsor, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblSponsor IsNot Nothing Then
            If Not Me.tblSponsor.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblSponsor.tblGroupMemberBillingPeriods.Add(Me)
            End If

            ' Example: attaching sponsor S whose Sponsor is g writes g here. The Sponsor setter
            ' finds tblSponsor already set to S with the same key, so it records the old key,
            ' keeps the link and marks the record changed.
            Me.Sponsor = Me.tblSponsor.Sponsor
        ElseIf Not skipKeys Then
            Me.Sponsor = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSponsor") AndAlso Me.ChangeTracker.OriginalValues("tblSponsor") Is Me.tblSponsor Then
                Me.ChangeTracker.OriginalValues.Remove("tblSponsor")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSponsor", previousValue)
            End If

            If Me.tblSponsor IsNot Nothing AndAlso Not Me.tblSponsor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSponsor.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblActivityRate(previousValue As tblActivityRate)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblActivityRate IsNot Nothing Then
            If Not Me.tblActivityRate.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblActivityRate.tblGroupMemberBillingPeriods.Add(Me)
            End If

            ' This is a required key. It is written when a rate is attached and left unchanged
            ' when the rate is detached, as with BillingPeriod.
            Me.ActivityRate = Me.tblActivityRate.ActivityRate
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso Me.ChangeTracker.OriginalValues("tblActivityRate") Is Me.tblActivityRate Then
                Me.ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If

            If Me.tblActivityRate IsNot Nothing AndAlso Not Me.tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If Me.IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriods.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriods.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            If Not Me.tblDebtor.tblGroupMemberBillingPeriods.Contains(Me) Then
                Me.tblDebtor.tblGroupMemberBillingPeriods.Add(Me)
            End If

            ' The debtor's Debtor value becomes this record's Debtor key. Because the field is a
            ' non-nullable Guid, detaching the debtor keeps the last key.
            Me.Debtor = Me.tblDebtor.Debtor
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso Me.ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                Me.ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If

            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblRemissionByRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Uses the remission's ByRemission collection. A record that is also attached through the
        ' payer-remission link stays listed in that other collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriodByRemission.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriodByRemission.Remove(Me)
        End If

        If Me.tblRemissionByRemission IsNot Nothing Then
            If Not Me.tblRemissionByRemission.tblGroupMemberBillingPeriodByRemission.Contains(Me) Then
                Me.tblRemissionByRemission.tblGroupMemberBillingPeriodByRemission.Add(Me)
            End If

            Me.Remission = Me.tblRemissionByRemission.Remission
        ElseIf Not skipKeys Then
            Me.Remission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemissionByRemission") AndAlso Me.ChangeTracker.OriginalValues("tblRemissionByRemission") Is Me.tblRemissionByRemission Then
                Me.ChangeTracker.OriginalValues.Remove("tblRemissionByRemission")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRemissionByRemission", previousValue)
            End If

            If Me.tblRemissionByRemission IsNot Nothing AndAlso Not Me.tblRemissionByRemission.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRemissionByRemission.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblRemissionByPayerRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Return
        End If

        ' Removal from the old remission touches only its
        ' tblGroupMemberBillingPeriodByPayerRemission collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblGroupMemberBillingPeriodByPayerRemission.Contains(Me) Then
            previousValue.tblGroupMemberBillingPeriodByPayerRemission.Remove(Me)
        End If

        If Me.tblRemissionByPayerRemission IsNot Nothing Then
            If Not Me.tblRemissionByPayerRemission.tblGroupMemberBillingPeriodByPayerRemission.Contains(Me) Then
                Me.tblRemissionByPayerRemission.tblGroupMemberBillingPeriodByPayerRemission.Add(Me)
            End If

            ' PayerRemission takes the Remission key of the attached record, from the same record
            ' type as the Remission link but through its own collection.
            Me.PayerRemission = Me.tblRemissionByPayerRemission.Remission
        ElseIf Not skipKeys Then
            ' With both remission links pointing at one tblRemission, clearing this link empties
            ' only PayerRemission. Remission and tblRemissionByRemission stay set.
            Me.PayerRemission = Nothing
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblRemissionByPayerRemission") AndAlso Me.ChangeTracker.OriginalValues("tblRemissionByPayerRemission") Is Me.tblRemissionByPayerRemission Then
                Me.ChangeTracker.OriginalValues.Remove("tblRemissionByPayerRemission")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblRemissionByPayerRemission", previousValue)
            End If

            If Me.tblRemissionByPayerRemission IsNot Nothing AndAlso Not Me.tblRemissionByPayerRemission.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblRemissionByPayerRemission.StartTracking()
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
