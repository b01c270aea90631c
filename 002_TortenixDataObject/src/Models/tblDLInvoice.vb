' Holds one invoice record as an entity that records its own changes and keeps its links to
' related records consistent in both directions. Scalar setters hand the old value to the
' ObjectChangeTracker and mark the entity Modified, and foreign-key setters drop an attached
' parent whose key no longer matches. Assigning a parent reference or changing a child collection
' runs a Fixup method, which updates the other side of the link, the foreign key and the tracker.
' All fixups are suspended between OnDeserializingMethod and OnDeserializedMethod. The second of
' these turns tracking on, which is also how Clone returns a tracked copy.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports Tortenix.Manager.DataObject
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports System.Data.Objects

Namespace Models
''' <summary>
''' Serializable covers formatters that rely on that attribute. DataContract with IsReference:=True
''' makes DataContractSerializer write each object once and refer back to it afterwards, which lets
''' the graph contain cycles. One such cycle is an invoice that sits in its tblBillingPeriod's
''' tblDLInvoices collection while also pointing back at that period. The KnownType list names the
''' parent and child entity types that the navigation properties can bring into the serialized
''' graph.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityRateRuleResult)),
    KnownType(GetType(tblBillingPeriod)),
    KnownType(GetType(tblDebtorsLetter)),
    KnownType(GetType(tblDLCreditSubmission)),
    KnownType(GetType(tblSummon)),
    KnownType(GetType(tblGroupMemberBillingPeriod)),
    KnownType(GetType(tblOnlineTuition)),
    KnownType(GetType(tblPupilApplication)),
    KnownType(GetType(tblPupilTuitionCredit)),
    KnownType(GetType(tblQuote)),
    KnownType(GetType(tblResourceApplication)),
    KnownType(GetType(tblResourceHireLoanBillingPeriod)),
    KnownType(GetType(tblSchoolBilling)),
    KnownType(GetType(tblSubscriptionApplication)),
    KnownType(GetType(tblSubscriptionMemberBillingPeriod)),
    KnownType(GetType(tblInvoiceSet)),
    KnownType(GetType(tblEventDelegate)),
    KnownType(GetType(tblPupilBillingPeriod)),
    KnownType(GetType(tblDebtor)),
    KnownType(GetType(tblDLCredit)),
    KnownType(GetType(tblDebtorBillingAdjustment)),
    KnownType(GetType(tblDLInvoiceLine))>
Public Class tblDLInvoice
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Runs only for instances created with New. DataContractSerializer builds objects without
    ''' calling constructors, so deserialized invoices and Clone results take every value from the
    ''' stream, not from these defaults. Each assignment goes through the public setter. An
    ''' assignment equal to the field's default (Decimal.Zero, DateTime.MinValue, 0, Guid.Empty)
    ''' changes nothing. The others pass through RecordOriginalValue and OnPropertyChanged, which
    ''' moves the tracker's State to Modified unless it is Added or Deleted.
    ''' </summary>
    Public Sub New()
        ' Each instance gets its own Guid, and EntityKey returns it. The TransID setter throws
        ' once tracking is on unless State is Added, so assigning a different key later to a
        ' tracked invoice in any other state fails.
        TransID = System.Guid.NewGuid()
        TransValue = Decimal.Zero
        DueDate = System.DateTime.MinValue
        PrintRequired = True
        ' The string setters compare with Equals, under which an empty string and Nothing differ.
        ' These four lines therefore do run their setters and leave OrderNo, Status,
        ' InvoiceHeading and FootNotes as empty strings, not Nothing.
        OrderNo = ""
        Status = ""
        InvoiceHeading = ""
        TransNo = 0
        FootNotes = ""
        ' These three foreign keys already hold Guid.Empty as the field default, so their setters
        ' do nothing here. No parent reference is inspected and no original value is passed on,
        ' and a new invoice starts with no tblBillingPeriod, tblDebtor or tblInvoiceSet attached.
        BillingPeriod = System.Guid.Empty
        Debtor = System.Guid.Empty
        RequiresFinanceSync = True
        InvoiceSetId = System.Guid.Empty
    End Sub

    ''' <summary>
    ''' Returns the backing field of TransID. The key reported through IObjectWithChangeTracker is
    ''' therefore the same Guid the TransID property exposes, including the one the constructor
    ''' generated.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _TransID
    End Function
    ''' <summary>
    ''' Returns a fixed label that is the same for every instance, so unlike EntityKey it does not
    ''' tell one invoice from another.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "DL Invoice"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, so a caller may change the list it receives without
    ''' affecting later calls. It names fifteen of the sixteen scalar properties, and TransID, the
    ''' guarded key, is the one left out. The strings are the property names verbatim. Renaming a
    ''' property without updating its string here leaves this list out of step with the class.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim dbProperties As New List(Of String)
        dbProperties.Add("TransDate")
        dbProperties.Add("TransValue")
        dbProperties.Add("DueDate")
        dbProperties.Add("PrintRequired")
        dbProperties.Add("OrderNo")
        dbProperties.Add("Status")
        dbProperties.Add("InvoiceHeading")
        dbProperties.Add("FootNotes")
        dbProperties.Add("RequiresFinanceSync")
        dbProperties.Add("BillingPeriod")
        dbProperties.Add("Debtor")
        dbProperties.Add("InvoiceSetId")
        dbProperties.Add("TransNo")
        dbProperties.Add("SummonsID")
        dbProperties.Add("ChasePaymentDate")
        Return dbProperties
    End Function

    ''' <summary>
    ''' Maps each of the four foreign-key properties to the entity type its value refers to, in line
    ''' with the four single-valued navigation properties. BillingPeriod maps to tblBillingPeriod,
    ''' SummonsID to tblSummon, InvoiceSetId to tblInvoiceSet and Debtor to tblDebtor.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Lower-casing makes the match case-insensitive, so "SummonsID", "summonsId" and
        ' "SUMMONSID" all reach the tblSummon branch. A Nothing argument throws as soon as ToLower
        ' is called, before any case is compared.
        Select Case ForeignKeyPropertyName.ToLower
            Case "billingperiod"
                Return GetType(tblBillingPeriod)
            Case "summonsid"
                Return GetType(tblSummon)
            Case "invoicesetid"
                Return GetType(tblInvoiceSet)
            Case "debtor"
                Return GetType(tblDebtor)
        End Select
        ' Any other name yields Nothing, including TransID and scalars such as TransValue or
        ' ChasePaymentDate. Nothing tells the caller that the property is not one of the four
        ' foreign keys.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a constant that matches the name of the tblDLInvoices collection which
    ''' tblBillingPeriod, tblSummon, tblInvoiceSet and tblDebtor expose, as the Fixup methods below
    ''' use it.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDLInvoices"
    End Function

    ''' <summary>
    ''' Puts a child entity into the collection that holds its type and returns True. It returns
    ''' False when no collection takes that type, as for the four parent types or an unrelated
    ''' entity. Select Case compares Entity.GetType with each listed Type, so only exact types match
    ''' and a subclass of a listed type falls to Case Else. The Add raises CollectionChanged, and
    ''' the matching Fixup handler then points the child back at this invoice and, with tracking on,
    ''' records the addition. Passing Nothing throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblActivityRateRuleResult)
                Me.tblActivityRateRuleResults.Add(DirectCast(Entity, tblActivityRateRuleResult))
                Return True
            Case GetType(tblDebtorsLetter)
                Me.tblDebtorsLetters.Add(DirectCast(Entity, tblDebtorsLetter))
                Return True
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Add(DirectCast(Entity, tblDLCreditSubmission))
                Return True
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Add(DirectCast(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriodByInvoiceTransID.Add(DirectCast(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblOnlineTuition)
                Me.tblOnlineTuitions.Add(DirectCast(Entity, tblOnlineTuition))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(DirectCast(Entity, tblPupilApplication))
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Add(DirectCast(Entity, tblPupilTuitionCredit))
                Return True
            Case GetType(tblQuote)
                Me.tblQuotes.Add(DirectCast(Entity, tblQuote))
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Add(DirectCast(Entity, tblResourceApplication))
                Return True
            Case GetType(tblResourceHireLoanBillingPeriod)
                Me.tblResourceHireLoanBillingPeriods.Add(DirectCast(Entity, tblResourceHireLoanBillingPeriod))
                Return True
            Case GetType(tblSchoolBilling)
                Me.tblSchoolBillings.Add(DirectCast(Entity, tblSchoolBilling))
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplicationByInvoiceTransID.Add(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplicationBySponsorInvoiceTransID.Add(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Add(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Add(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Add(DirectCast(Entity, tblEventDelegate))
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriodByInvoiceTransID.Add(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriodBySubsidyInvoiceTransID.Add(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Add(DirectCast(Entity, tblDLCredit))
                Return True
            Case GetType(tblDebtorBillingAdjustment)
                Me.tblDebtorBillingAdjustments.Add(DirectCast(Entity, tblDebtorBillingAdjustment))
                Return True
            Case GetType(tblDLInvoiceLine)
                ' Invoice lines take the same path as the other children: the Add reaches
                ' FixuptblDLInvoiceLines, which sets the line's tblDLInvoice to this invoice.
                Me.tblDLInvoiceLines.Add(DirectCast(Entity, tblDLInvoiceLine))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Works as the counterpart of AddEntityToCollection. Each Remove raises CollectionChanged with
    ''' the entity in OldItems, and the Fixup handler clears the child's back-reference only if it
    ''' still points here. True reports that the type was handled. The results of the Remove calls
    ''' are not checked, so True does not say whether the entity was present in the collection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblActivityRateRuleResult)
                Me.tblActivityRateRuleResults.Remove(DirectCast(Entity, tblActivityRateRuleResult))
                Return True
            Case GetType(tblDebtorsLetter)
                Me.tblDebtorsLetters.Remove(DirectCast(Entity, tblDebtorsLetter))
                Return True
            Case GetType(tblDLCreditSubmission)
                Me.tblDLCreditSubmissions.Remove(DirectCast(Entity, tblDLCreditSubmission))
                Return True
            ' A tblGroupMemberBillingPeriod can sit in both the sponsor and the by-invoice
            ' collections of the same invoice, so this branch removes it from each. Their two
            ' handlers clear tblDLInvoiceBySponsorInvoiceTransID and tblDLInvoiceByInvoiceTransID
            ' respectively, each only where it points here.
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Remove(DirectCast(Entity, tblGroupMemberBillingPeriod))
                Me.tblGroupMemberBillingPeriodByInvoiceTransID.Remove(DirectCast(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblGroupMemberBillingPeriod)
                Me.tblGroupMemberBillingPeriodByInvoiceTransID.Remove(DirectCast(Entity, tblGroupMemberBillingPeriod))
                Return True
            Case GetType(tblOnlineTuition)
                Me.tblOnlineTuitions.Remove(DirectCast(Entity, tblOnlineTuition))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(DirectCast(Entity, tblPupilApplication))
                Return True
            Case GetType(tblPupilTuitionCredit)
                Me.tblPupilTuitionCredits.Remove(DirectCast(Entity, tblPupilTuitionCredit))
                Return True
            Case GetType(tblQuote)
                Me.tblQuotes.Remove(DirectCast(Entity, tblQuote))
                Return True
            Case GetType(tblResourceApplication)
                Me.tblResourceApplications.Remove(DirectCast(Entity, tblResourceApplication))
                Return True
            Case GetType(tblResourceHireLoanBillingPeriod)
                Me.tblResourceHireLoanBillingPeriods.Remove(DirectCast(Entity, tblResourceHireLoanBillingPeriod))
                Return True
            Case GetType(tblSchoolBilling)
                Me.tblSchoolBillings.Remove(DirectCast(Entity, tblSchoolBilling))
                Return True
            ' A tblSubscriptionApplication is removed from both its collections in the same way. A
            ' child held only in the sponsor collection is removed there, and the call on the
            ' by-invoice collection finds nothing to remove.
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplicationByInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionApplication))
                Me.tblSubscriptionApplicationBySponsorInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplicationBySponsorInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionApplication))
                Return True
            ' A tblSubscriptionMemberBillingPeriod is likewise taken out of both the by-invoice
            ' and the sponsor collections. Each handler releases only the back-reference that
            ' belongs to its own collection.
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
                Me.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Remove(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
                Return True
            Case GetType(tblEventDelegate)
                Me.tblEventDelegates.Remove(DirectCast(Entity, tblEventDelegate))
                Return True
            ' A tblPupilBillingPeriod is removed from both the by-invoice and the subsidy
            ' collections. The handlers clear tblDLInvoiceByInvoiceTransID and
            ' tblDLInvoiceBySubsidyInvoiceTransID respectively.
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriodByInvoiceTransID.Remove(DirectCast(Entity, tblPupilBillingPeriod))
                Me.tblPupilBillingPeriodBySubsidyInvoiceTransID.Remove(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriodBySubsidyInvoiceTransID.Remove(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case GetType(tblDLCredit)
                Me.tblDLCredits.Remove(DirectCast(Entity, tblDLCredit))
                Return True
            Case GetType(tblDebtorBillingAdjustment)
                Me.tblDebtorBillingAdjustments.Remove(DirectCast(Entity, tblDebtorBillingAdjustment))
                Return True
            Case GetType(tblDLInvoiceLine)
                Me.tblDLInvoiceLines.Remove(DirectCast(Entity, tblDLInvoiceLine))
                Return True
            Case Else
                Return False
        End Select
    End Function

    'Returns IObjectWithChangeTracker entity
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Makes a deep copy by writing this invoice to a memory stream and reading it back.
        ' Everything reachable through DataMember properties travels with it, including the
        ' ChangeTracker, every related entity in the navigation properties and those entities' own
        ' links. The copy can therefore be a large graph, not a single record. Because of
        ' IsReference, objects shared in the source stay shared inside the copy, and none of the
        ' copied objects are the originals.
        Dim serializer As New DataContractSerializer(GetType(tblDLInvoice))
        Using ms As New System.IO.MemoryStream()
            serializer.WriteObject(ms, Me)
            ' WriteObject leaves the position at the end of the stream. Without rewinding,
            ' ReadObject would start at the end and find no data to read.
            ms.Position = 0
            ' Deserialization does not run the constructor, so no new TransID is generated and the
            ' copy keeps this invoice's key. OnDeserializedMethod runs on the copy and turns its
            ' change tracking on, whatever the tracking state of the source was.
            Return DirectCast(serializer.ReadObject(ms), tblDLInvoice)
        End Using
    End Function

#Region "DataContract Data Member Properties"
#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key of the invoice and the value EntityKey returns. It is the only scalar property
    ''' that GetDataboundProperties leaves out.
    ''' </summary>
    <DataMember()>
    Public Property TransID() As System.Guid
        Get
            Return _TransID
        End Get
        Set(value As System.Guid)
            ' Changing the key is refused once this entity is tracked, unless it is still Added. A
            ' loaded invoice with tracking on and State Modified throws here, while a new invoice
            ' whose State is Added may take a different Guid. Assigning the same value never
            ' reaches the check.
            If _TransID <> value Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                ' Unlike the other scalar setters, this one does not call RecordOriginalValue, so
                ' the tracker is not given the earlier key.
                _TransID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _TransID As System.Guid

    ''' <summary>
    ''' The constructor does not assign TransDate, so a new invoice holds DateTime's default here
    ''' until a date is set. GetDataboundProperties still lists it.
    ''' </summary>
    <DataMember()>
    Public Property TransDate() As System.DateTime
        Get
            Return _TransDate
        End Get
        Set(value As System.DateTime)
            If _TransDate <> value Then
                ' The old value goes to the tracker before the field is overwritten. Reversing
                ' these two lines would hand over the new value, and the value the record held
                ' before the edit would be lost to the tracker.
                ChangeTracker.RecordOriginalValue("TransDate", _TransDate)
                _TransDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _TransDate As System.DateTime

    <DataMember()>
    Public Property TransValue() As Decimal
        Get
            Return _TransValue
        End Get
        Set(value As Decimal)
            ' Decimal comparison is numeric, so 10.0 and 10.00 count as equal. Assigning 10.00
            ' over a stored 10.0 therefore records nothing, raises no event and keeps the stored
            ' scale.
            If _TransValue <> value Then
                ChangeTracker.RecordOriginalValue("TransValue", _TransValue)
                _TransValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _TransValue As Decimal

    <DataMember()>
    Public Property DueDate() As System.DateTime
        Get
            Return _DueDate
        End Get
        Set(value As System.DateTime)
            ' DateTime equality compares ticks only. Assigning a value with the same ticks but a
            ' different Kind, Utc instead of Local for example, is not a change: it is neither
            ' stored nor reported.
            If _DueDate <> value Then
                ChangeTracker.RecordOriginalValue("DueDate", _DueDate)
                _DueDate = value
                OnPropertyChanged("DueDate")
            End If
        End Set
    End Property
    Private _DueDate As System.DateTime

    <DataMember()>
    Public Property PrintRequired() As Boolean
        Get
            Return _PrintRequired
        End Get
        Set(value As Boolean)
            ' The constructor defaults this flag to True. Only a real flip from True to False or
            ' back reaches the tracker and OnPropertyChanged.
            If _PrintRequired <> value Then
                ChangeTracker.RecordOriginalValue("PrintRequired", _PrintRequired)
                _PrintRequired = value
                OnPropertyChanged("PrintRequired")
            End If
        End Set
    End Property
    Private _PrintRequired As Boolean

    <DataMember()>
    Public Property OrderNo() As String
        Get
            Return _OrderNo
        End Get
        Set(value As String)
            ' Equals here is Object.Equals, not the VB = operator, which treats Nothing and "" as
            ' equal. Assigning Nothing to an OrderNo that holds "" is therefore a change: it is
            ' recorded, stored and reported.
            If Not Equals(_OrderNo, value) Then
                ChangeTracker.RecordOriginalValue("OrderNo", _OrderNo)
                _OrderNo = value
                OnPropertyChanged("OrderNo")
            End If
        End Set
    End Property
    Private _OrderNo As String

    <DataMember()>
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            ' The comparison is case-sensitive and the class applies no list of allowed values.
            ' Changing "open" to "Open" counts as a change and marks the entity Modified.
            If Not Equals(_Status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _Status)
                _Status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _Status As String

    <DataMember()>
    Public Property InvoiceHeading() As String
        Get
            Return _InvoiceHeading
        End Get
        Set(value As String)
            ' The value is stored exactly as given, with no trimming. "Heading " and "Heading"
            ' differ, so adding or removing a trailing space is recorded as an edit.
            If Not Equals(_InvoiceHeading, value) Then
                ChangeTracker.RecordOriginalValue("InvoiceHeading", _InvoiceHeading)
                _InvoiceHeading = value
                OnPropertyChanged("InvoiceHeading")
            End If
        End Set
    End Property
    Private _InvoiceHeading As String

    <DataMember()>
    Public Property FootNotes() As String
        Get
            Return _FootNotes
        End Get
        Set(value As String)
            ' No length or content check is applied, and any string, including Nothing, is stored
            ' once it differs under Equals.
            If Not Equals(_FootNotes, value) Then
                ChangeTracker.RecordOriginalValue("FootNotes", _FootNotes)
                _FootNotes = value
                OnPropertyChanged("FootNotes")
            End If
        End Set
    End Property
    Private _FootNotes As String

    <DataMember()>
    Public Property RequiresFinanceSync() As Boolean
        Get
            Return _RequiresFinanceSync
        End Get
        Set(value As Boolean)
            ' New invoices start with this flag True, set by the constructor. A deserialized
            ' invoice keeps the serialized value, because the constructor is not run for it.
            If _RequiresFinanceSync <> value Then
                ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _RequiresFinanceSync)
                _RequiresFinanceSync = value
                OnPropertyChanged("RequiresFinanceSync")
            End If
        End Set
    End Property
    Private _RequiresFinanceSync As Boolean

    <DataMember()>
    Public Property BillingPeriod() As System.Guid
        Get
            Return _BillingPeriod
        End Get
        Set(value As System.Guid)
            ' Keeps the foreign key and the tblBillingPeriod reference from contradicting each
            ' other. If the attached parent's own BillingPeriod differs from the new key, the
            ' reference is dropped, and FixuptblBillingPeriod then removes this invoice from that
            ' parent's tblDLInvoices. When FixuptblBillingPeriod itself copies a new parent's key
            ' into this property, the two keys match and the reference stays. Example: with period
            ' P (key a) attached, assigning b detaches P and leaves BillingPeriod at b with no
            ' reference.
            If _BillingPeriod <> value Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _BillingPeriod)
                ' During deserialization the reference and the key are filled separately, in the
                ' serializer's order. No comparison is made and nothing is detached, so both
                ' arrive as they were written.
                If Not IsDeserializing Then
                    If Me.tblBillingPeriod IsNot Nothing Then
                        If Me.tblBillingPeriod.BillingPeriod <> value Then
                            Me.tblBillingPeriod = Nothing
                        End If
                    End If
                End If
                _BillingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    Private _BillingPeriod As System.Guid

    <DataMember()>
    Public Property Debtor() As System.Guid
        Get
            Return _Debtor
        End Get
        Set(value As System.Guid)
            ' Applies the BillingPeriod rule against tblDebtor. A mismatch between
            ' tblDebtor.Debtor and the new key detaches the debtor, and FixuptblDebtor removes
            ' this invoice from the old debtor's tblDLInvoices. The key then ends as the newly
            ' assigned value, because FixuptblDebtor writes the key only when a debtor is
            ' attached.
            If _Debtor <> value Then
                ChangeTracker.RecordOriginalValue("Debtor", _Debtor)
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing Then
                        If Me.tblDebtor.Debtor <> value Then
                            Me.tblDebtor = Nothing
                        End If
                    End If
                End If
                _Debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _Debtor As System.Guid

    <DataMember()>
    Public Property InvoiceSetId() As System.Guid
        Get
            Return _InvoiceSetId
        End Get
        Set(value As System.Guid)
            ' Applies the same check against tblInvoiceSet.InvoiceSetId. Example: with set S (key
            ' s) attached, assigning t detaches S and FixuptblInvoiceSet removes this invoice from
            ' S.tblDLInvoices. InvoiceSetId ends as t, with tblInvoiceSet Nothing.
            If _InvoiceSetId <> value Then
                ChangeTracker.RecordOriginalValue("InvoiceSetId", _InvoiceSetId)
                If Not IsDeserializing Then
                    If Me.tblInvoiceSet IsNot Nothing Then
                        If Me.tblInvoiceSet.InvoiceSetId <> value Then
                            Me.tblInvoiceSet = Nothing
                        End If
                    End If
                End If
                _InvoiceSetId = value
                OnPropertyChanged("InvoiceSetId")
            End If
        End Set
    End Property
    Private _InvoiceSetId As System.Guid

    <DataMember()>
    Public Property TransNo() As Integer
        Get
            Return _TransNo
        End Get
        Set(value As Integer)
            ' Plain integer with no range check, so zero and negative numbers are stored as given
            ' whenever they differ from the current value.
            If _TransNo <> value Then
                ChangeTracker.RecordOriginalValue("TransNo", _TransNo)
                _TransNo = value
                OnPropertyChanged("TransNo")
            End If
        End Set
    End Property
    Private _TransNo As Integer

    <DataMember()>
    Public Property SummonsID() As System.Nullable(Of System.Guid)
        Get
            Return _SummonsID
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' The only nullable foreign key, so it is compared with Equals, under which two
            ' Nothing values are equal. Trace: key s with summons S attached, then assign t. S's
            ' key differs, so tblSummon becomes Nothing. FixuptblSummon removes this invoice from
            ' S.tblDLInvoices and, finding no summons, sets SummonsID to Nothing through this
            ' setter, raising PropertyChanged once. Control then returns here and stores t,
            ' raising it again, so listeners see Nothing and then t.
            If Not Equals(_SummonsID, value) Then
                ChangeTracker.RecordOriginalValue("SummonsID", _SummonsID)
                If Not IsDeserializing Then
                    If Me.tblSummon IsNot Nothing Then
                        ' Compares the attached summons's key with the new Nullable value, so
                        ' assigning Nothing while a summons with a key is attached detaches that
                        ' summons.
                        If Not Equals(Me.tblSummon.SummonsID, value) Then
                            Me.tblSummon = Nothing
                        End If
                    End If
                End If
                _SummonsID = value
                OnPropertyChanged("SummonsID")
            End If
        End Set
    End Property
    Private _SummonsID As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property ChasePaymentDate() As System.Nullable(Of System.DateTime)
        Get
            Return _ChasePaymentDate
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            ' A nullable date with no parent entity behind it, so only the comparison and the
            ' tracking apply. Changing a date to Nothing is a recorded change, while Nothing to
            ' Nothing is not.
            If Not Equals(_ChasePaymentDate, value) Then
                ChangeTracker.RecordOriginalValue("ChasePaymentDate", _ChasePaymentDate)
                _ChasePaymentDate = value
                OnPropertyChanged("ChasePaymentDate")
            End If
        End Set
    End Property
    Private _ChasePaymentDate As System.Nullable(Of System.DateTime)

#End Region
#Region "Navigation Properties"

    ''' <summary>
    ''' Created on first read, so the getter never returns Nothing, and ClearNavigationProperties
    ''' can empty it even if it was never filled. Its CollectionChanged event is wired to
    ''' FixuptblActivityRateRuleResults, which keeps each result's tblDLInvoice pointing at this
    ''' invoice.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateRuleResults() As TrackableCollection(Of tblActivityRateRuleResult)
        Get
            If _tblActivityRateRuleResults Is Nothing Then
                _tblActivityRateRuleResults = New TrackableCollection(Of tblActivityRateRuleResult)()
                AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
            End If
            Return _tblActivityRateRuleResults
        End Get
        Set(value As TrackableCollection(Of tblActivityRateRuleResult))
            ' Replacing the whole collection is accepted only while this entity's tracker has
            ' tracking off. With tracking on it throws, and changes must go through Add and Remove
            ' so that each one reaches the fixup handler and the tracker.
            If Not Object.ReferenceEquals(_tblActivityRateRuleResults, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves with the collection. The old instance is unhooked so that
                ' later edits to it no longer touch this invoice, and the new one is hooked so
                ' that its edits do. Items already inside an assigned collection are not fixed up,
                ' because assigning it raises no CollectionChanged.
                If _tblActivityRateRuleResults IsNot Nothing Then
                    RemoveHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                _tblActivityRateRuleResults = value
                If _tblActivityRateRuleResults IsNot Nothing Then
                    AddHandler _tblActivityRateRuleResults.CollectionChanged, AddressOf FixuptblActivityRateRuleResults
                End If
                ' Raises PropertyChanged without going through OnPropertyChanged, so swapping a
                ' collection does not by itself move State to Modified.
                OnNavigationPropertyChanged("tblActivityRateRuleResults")
            End If
        End Set
    End Property
    Private _tblActivityRateRuleResults As TrackableCollection(Of tblActivityRateRuleResult)


    ''' <summary>
    ''' Single parent reference. Assigning the same instance again is ignored, which also ends any
    ''' back-and-forth assignment between the invoice and the period.
    ''' </summary>
    <DataMember()>
    Public Property tblBillingPeriod() As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(value As tblBillingPeriod)
            If Not Object.ReferenceEquals(_tblBillingPeriod, value) Then
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                ' The field must already hold the new parent when the fixup runs, because
                ' FixuptblBillingPeriod reads Me.tblBillingPeriod to decide where to add this
                ' invoice and which key to copy. The captured previousValue tells it where to
                ' remove the invoice from.
                FixuptblBillingPeriod(previousValue)
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property
    Private _tblBillingPeriod As tblBillingPeriod

    ''' <summary>
    ''' Letters put here have their tblDLInvoice set to this invoice by FixuptblDebtorsLetters. The
    ''' tracker records their additions and removals under the name "tblDebtorsLetters".
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorsLetters() As TrackableCollection(Of tblDebtorsLetter)
        Get
            If _tblDebtorsLetters Is Nothing Then
                _tblDebtorsLetters = New TrackableCollection(Of tblDebtorsLetter)()
                AddHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
            End If
            Return _tblDebtorsLetters
        End Get
        Set(value As TrackableCollection(Of tblDebtorsLetter))
            If Not Object.ReferenceEquals(_tblDebtorsLetters, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDebtorsLetters IsNot Nothing Then
                    RemoveHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                End If
                _tblDebtorsLetters = value
                If _tblDebtorsLetters IsNot Nothing Then
                    AddHandler _tblDebtorsLetters.CollectionChanged, AddressOf FixuptblDebtorsLetters
                End If
                OnNavigationPropertyChanged("tblDebtorsLetters")
            End If
        End Set
    End Property
    Private _tblDebtorsLetters As TrackableCollection(Of tblDebtorsLetter)

    ''' <summary>
    ''' Credit submissions follow the same lazily created, handler-wired pattern.
    ''' FixuptblDLCreditSubmissions points each added submission's tblDLInvoice here.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditSubmissions() As TrackableCollection(Of tblDLCreditSubmission)
        Get
            If _tblDLCreditSubmissions Is Nothing Then
                _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)()
                AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
            End If
            Return _tblDLCreditSubmissions
        End Get
        Set(value As TrackableCollection(Of tblDLCreditSubmission))
            If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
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
    Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)

    ''' <summary>
    ''' Unlike the other three parent references, clearing this one also clears SummonsID, because
    ''' FixuptblSummon writes Nothing to the nullable key when no summons is attached.
    ''' </summary>
    <DataMember()>
    Public Property tblSummon() As tblSummon
        Get
            Return _tblSummon
        End Get
        Set(value As tblSummon)
            If Not Object.ReferenceEquals(_tblSummon, value) Then
                Dim previousValue As tblSummon = _tblSummon
                _tblSummon = value
                FixuptblSummon(previousValue)
                OnNavigationPropertyChanged("tblSummon")
            End If
        End Set
    End Property
    Private _tblSummon As tblSummon

    ''' <summary>
    ''' One of two collections of tblGroupMemberBillingPeriod on this invoice. This one is tied to
    ''' the child's tblDLInvoiceBySponsorInvoiceTransID and the other to
    ''' tblDLInvoiceByInvoiceTransID, so the same child can appear in both, each with its own
    ''' back-reference.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupMemberBillingPeriodBySponsorInvoiceTransID() As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            If _tblGroupMemberBillingPeriodBySponsorInvoiceTransID Is Nothing Then
                _tblGroupMemberBillingPeriodBySponsorInvoiceTransID = New TrackableCollection(Of tblGroupMemberBillingPeriod)()
                AddHandler _tblGroupMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodBySponsorInvoiceTransID
            End If
            Return _tblGroupMemberBillingPeriodBySponsorInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblGroupMemberBillingPeriodBySponsorInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroupMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodBySponsorInvoiceTransID
                End If
                _tblGroupMemberBillingPeriodBySponsorInvoiceTransID = value
                If _tblGroupMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodBySponsorInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriodBySponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblGroupMemberBillingPeriodBySponsorInvoiceTransID As TrackableCollection(Of tblGroupMemberBillingPeriod)

    ''' <summary>
    ''' The by-invoice counterpart of the sponsor collection above. Its handler sets only
    ''' tblDLInvoiceByInvoiceTransID, so editing it leaves a child's sponsor link alone.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupMemberBillingPeriodByInvoiceTransID() As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            If _tblGroupMemberBillingPeriodByInvoiceTransID Is Nothing Then
                _tblGroupMemberBillingPeriodByInvoiceTransID = New TrackableCollection(Of tblGroupMemberBillingPeriod)()
                AddHandler _tblGroupMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByInvoiceTransID
            End If
            Return _tblGroupMemberBillingPeriodByInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblGroupMemberBillingPeriodByInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblGroupMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByInvoiceTransID
                End If
                _tblGroupMemberBillingPeriodByInvoiceTransID = value
                If _tblGroupMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriodByInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriodByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblGroupMemberBillingPeriodByInvoiceTransID As TrackableCollection(Of tblGroupMemberBillingPeriod)

    ''' <summary>
    ''' Online tuitions linked to this invoice. FixuptblOnlineTuitions sets each tuition's
    ''' tblDLInvoice and records changes under "tblOnlineTuitions".
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineTuitions() As TrackableCollection(Of tblOnlineTuition)
        Get
            If _tblOnlineTuitions Is Nothing Then
                _tblOnlineTuitions = New TrackableCollection(Of tblOnlineTuition)()
                AddHandler _tblOnlineTuitions.CollectionChanged, AddressOf FixuptblOnlineTuitions
            End If
            Return _tblOnlineTuitions
        End Get
        Set(value As TrackableCollection(Of tblOnlineTuition))
            If Not Object.ReferenceEquals(_tblOnlineTuitions, value) Then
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
    Private _tblOnlineTuitions As TrackableCollection(Of tblOnlineTuition)

    ''' <summary>
    ''' Pupil applications linked to this invoice. A replacement collection may be assigned only
    ''' while tracking is off, as for every collection here.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(value As TrackableCollection(Of tblPupilApplication))
            If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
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
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)

    ''' <summary>
    ''' Pupil tuition credits linked to this invoice. Clearing it in ClearNavigationProperties
    ''' releases each reported credit that still points here.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionCredits() As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)()
                AddHandler _tblPupilTuitionCredits.CollectionChanged, AddressOf FixuptblPupilTuitionCredits
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set(value As TrackableCollection(Of tblPupilTuitionCredit))
            If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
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
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)

    ''' <summary>
    ''' Quotes linked to this invoice through each quote's tblDLInvoice, which FixuptblQuotes keeps
    ''' in step with this collection.
    ''' </summary>
    <DataMember()>
    Public Property tblQuotes() As TrackableCollection(Of tblQuote)
        Get
            If _tblQuotes Is Nothing Then
                _tblQuotes = New TrackableCollection(Of tblQuote)()
                AddHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
            End If
            Return _tblQuotes
        End Get
        Set(value As TrackableCollection(Of tblQuote))
            If Not Object.ReferenceEquals(_tblQuotes, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblQuotes IsNot Nothing Then
                    RemoveHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
                End If
                _tblQuotes = value
                If _tblQuotes IsNot Nothing Then
                    AddHandler _tblQuotes.CollectionChanged, AddressOf FixuptblQuotes
                End If
                OnNavigationPropertyChanged("tblQuotes")
            End If
        End Set
    End Property
    Private _tblQuotes As TrackableCollection(Of tblQuote)

    ''' <summary>
    ''' Resource applications linked to this invoice. While deserializing, the collection is filled
    ''' without its handler changing any application.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceApplications() As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
            End If
            Return _tblResourceApplications
        End Get
        Set(value As TrackableCollection(Of tblResourceApplication))
            If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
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
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)

    ''' <summary>
    ''' Resource hire loan billing periods linked to this invoice. AddEntityToCollection and
    ''' RemoveEntityFromCollection reach this collection for that exact type.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoanBillingPeriods() As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
        Get
            If _tblResourceHireLoanBillingPeriods Is Nothing Then
                _tblResourceHireLoanBillingPeriods = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)()
                AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
            End If
            Return _tblResourceHireLoanBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
            If Not Object.ReferenceEquals(_tblResourceHireLoanBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                End If
                _tblResourceHireLoanBillingPeriods = value
                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, AddressOf FixuptblResourceHireLoanBillingPeriods
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriods")
            End If
        End Set
    End Property
    Private _tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)

    ''' <summary>
    ''' School billings linked to this invoice. Their tracker entries are kept under the name
    ''' "tblSchoolBillings".
    ''' </summary>
    <DataMember()>
    Public Property tblSchoolBillings() As TrackableCollection(Of tblSchoolBilling)
        Get
            If _tblSchoolBillings Is Nothing Then
                _tblSchoolBillings = New TrackableCollection(Of tblSchoolBilling)()
                AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
            End If
            Return _tblSchoolBillings
        End Get
        Set(value As TrackableCollection(Of tblSchoolBilling))
            If Not Object.ReferenceEquals(_tblSchoolBillings, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSchoolBillings IsNot Nothing Then
                    RemoveHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                _tblSchoolBillings = value
                If _tblSchoolBillings IsNot Nothing Then
                    AddHandler _tblSchoolBillings.CollectionChanged, AddressOf FixuptblSchoolBillings
                End If
                OnNavigationPropertyChanged("tblSchoolBillings")
            End If
        End Set
    End Property
    Private _tblSchoolBillings As TrackableCollection(Of tblSchoolBilling)

    ''' <summary>
    ''' Subscription applications whose tblDLInvoiceByInvoiceTransID is this invoice. The sponsor
    ''' collection below holds the same type through the other back-reference.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionApplicationByInvoiceTransID() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplicationByInvoiceTransID Is Nothing Then
                _tblSubscriptionApplicationByInvoiceTransID = New TrackableCollection(Of tblSubscriptionApplication)()
                AddHandler _tblSubscriptionApplicationByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByInvoiceTransID
            End If
            Return _tblSubscriptionApplicationByInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplicationByInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplicationByInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplicationByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByInvoiceTransID
                End If
                _tblSubscriptionApplicationByInvoiceTransID = value
                If _tblSubscriptionApplicationByInvoiceTransID IsNot Nothing Then
                    AddHandler _tblSubscriptionApplicationByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationByInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplicationByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplicationByInvoiceTransID As TrackableCollection(Of tblSubscriptionApplication)

    ''' <summary>
    ''' Subscription applications whose tblDLInvoiceBySponsorInvoiceTransID is this invoice. An
    ''' application can also appear in the by-invoice collection above.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionApplicationBySponsorInvoiceTransID() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplicationBySponsorInvoiceTransID Is Nothing Then
                _tblSubscriptionApplicationBySponsorInvoiceTransID = New TrackableCollection(Of tblSubscriptionApplication)()
                AddHandler _tblSubscriptionApplicationBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationBySponsorInvoiceTransID
            End If
            Return _tblSubscriptionApplicationBySponsorInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplicationBySponsorInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplicationBySponsorInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplicationBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationBySponsorInvoiceTransID
                End If
                _tblSubscriptionApplicationBySponsorInvoiceTransID = value
                If _tblSubscriptionApplicationBySponsorInvoiceTransID IsNot Nothing Then
                    AddHandler _tblSubscriptionApplicationBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionApplicationBySponsorInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplicationBySponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplicationBySponsorInvoiceTransID As TrackableCollection(Of tblSubscriptionApplication)

    ''' <summary>
    ''' Subscription member billing periods linked by tblDLInvoiceByInvoiceTransID. They are paired
    ''' with the sponsor collection below.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionMemberBillingPeriodByInvoiceTransID() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            If _tblSubscriptionMemberBillingPeriodByInvoiceTransID Is Nothing Then
                _tblSubscriptionMemberBillingPeriodByInvoiceTransID = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)()
                AddHandler _tblSubscriptionMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByInvoiceTransID
            End If
            Return _tblSubscriptionMemberBillingPeriodByInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblSubscriptionMemberBillingPeriodByInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByInvoiceTransID
                End If
                _tblSubscriptionMemberBillingPeriodByInvoiceTransID = value
                If _tblSubscriptionMemberBillingPeriodByInvoiceTransID IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodByInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriodByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblSubscriptionMemberBillingPeriodByInvoiceTransID As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

    ''' <summary>
    ''' Subscription member billing periods linked by tblDLInvoiceBySponsorInvoiceTransID,
    ''' independent of the by-invoice link above.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            If _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID Is Nothing Then
                _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)()
                AddHandler _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
            End If
            Return _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
                End If
                _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID = value
                If _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

    ''' <summary>
    ''' Parent invoice set. FixuptblInvoiceSet copies its key into InvoiceSetId when a set is
    ''' attached, and leaves the key alone when the set is cleared.
    ''' </summary>
    <DataMember()>
    Public Property tblInvoiceSet() As tblInvoiceSet
        Get
            Return _tblInvoiceSet
        End Get
        Set(value As tblInvoiceSet)
            If Not Object.ReferenceEquals(_tblInvoiceSet, value) Then
                Dim previousValue As tblInvoiceSet = _tblInvoiceSet
                _tblInvoiceSet = value
                FixuptblInvoiceSet(previousValue)
                OnNavigationPropertyChanged("tblInvoiceSet")
            End If
        End Set
    End Property
    Private _tblInvoiceSet As tblInvoiceSet

    ''' <summary>
    ''' Event delegates linked to this invoice. FixuptblEventDelegates points each one's
    ''' tblDLInvoice here as it is added.
    ''' </summary>
    <DataMember()>
    Public Property tblEventDelegates() As TrackableCollection(Of tblEventDelegate)
        Get
            If _tblEventDelegates Is Nothing Then
                _tblEventDelegates = New TrackableCollection(Of tblEventDelegate)()
                AddHandler _tblEventDelegates.CollectionChanged, AddressOf FixuptblEventDelegates
            End If
            Return _tblEventDelegates
        End Get
        Set(value As TrackableCollection(Of tblEventDelegate))
            If Not Object.ReferenceEquals(_tblEventDelegates, value) Then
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
    Private _tblEventDelegates As TrackableCollection(Of tblEventDelegate)

    ''' <summary>
    ''' Pupil billing periods whose tblDLInvoiceByInvoiceTransID is this invoice. They are paired
    ''' with the subsidy collection below.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilBillingPeriodByInvoiceTransID() As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriodByInvoiceTransID Is Nothing Then
                _tblPupilBillingPeriodByInvoiceTransID = New TrackableCollection(Of tblPupilBillingPeriod)()
                AddHandler _tblPupilBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByInvoiceTransID
            End If
            Return _tblPupilBillingPeriodByInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not Object.ReferenceEquals(_tblPupilBillingPeriodByInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilBillingPeriodByInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByInvoiceTransID
                End If
                _tblPupilBillingPeriodByInvoiceTransID = value
                If _tblPupilBillingPeriodByInvoiceTransID IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriodByInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodByInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriodByInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblPupilBillingPeriodByInvoiceTransID As TrackableCollection(Of tblPupilBillingPeriod)

    ''' <summary>
    ''' Pupil billing periods linked through tblDLInvoiceBySubsidyInvoiceTransID. The same period
    ''' may also appear in the by-invoice collection above.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilBillingPeriodBySubsidyInvoiceTransID() As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriodBySubsidyInvoiceTransID Is Nothing Then
                _tblPupilBillingPeriodBySubsidyInvoiceTransID = New TrackableCollection(Of tblPupilBillingPeriod)()
                AddHandler _tblPupilBillingPeriodBySubsidyInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodBySubsidyInvoiceTransID
            End If
            Return _tblPupilBillingPeriodBySubsidyInvoiceTransID
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not Object.ReferenceEquals(_tblPupilBillingPeriodBySubsidyInvoiceTransID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilBillingPeriodBySubsidyInvoiceTransID IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriodBySubsidyInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodBySubsidyInvoiceTransID
                End If
                _tblPupilBillingPeriodBySubsidyInvoiceTransID = value
                If _tblPupilBillingPeriodBySubsidyInvoiceTransID IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriodBySubsidyInvoiceTransID.CollectionChanged, AddressOf FixuptblPupilBillingPeriodBySubsidyInvoiceTransID
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriodBySubsidyInvoiceTransID")
            End If
        End Set
    End Property
    Private _tblPupilBillingPeriodBySubsidyInvoiceTransID As TrackableCollection(Of tblPupilBillingPeriod)

    ''' <summary>
    ''' Parent debtor. FixuptblDebtor moves this invoice between debtors' tblDLInvoices collections
    ''' and copies the debtor's key into Debtor.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not Object.ReferenceEquals(_tblDebtor, value) Then
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    ''' <summary>
    ''' Credits linked to this invoice through each credit's tblDLInvoice.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCredits() As TrackableCollection(Of tblDLCredit)
        Get
            If _tblDLCredits Is Nothing Then
                _tblDLCredits = New TrackableCollection(Of tblDLCredit)()
                AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
            End If
            Return _tblDLCredits
        End Get
        Set(value As TrackableCollection(Of tblDLCredit))
            If Not Object.ReferenceEquals(_tblDLCredits, value) Then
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
    Private _tblDLCredits As TrackableCollection(Of tblDLCredit)

    ''' <summary>
    ''' Billing adjustments linked to this invoice. Their tracker entries use the name
    ''' "tblDebtorBillingAdjustments".
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorBillingAdjustments() As TrackableCollection(Of tblDebtorBillingAdjustment)
        Get
            If _tblDebtorBillingAdjustments Is Nothing Then
                _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)()
                AddHandler _tblDebtorBillingAdjustments.CollectionChanged, AddressOf FixuptblDebtorBillingAdjustments
            End If
            Return _tblDebtorBillingAdjustments
        End Get
        Set(value As TrackableCollection(Of tblDebtorBillingAdjustment))
            If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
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
    Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)

    ''' <summary>
    ''' Lines of this invoice. FixuptblDLInvoiceLines sets each added line's tblDLInvoice to this
    ''' invoice.
    ''' </summary>
    <DataMember()>
    Public Property tblDLInvoiceLines() As TrackableCollection(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)()
                AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
            End If
            Return _tblDLInvoiceLines
        End Get
        Set(value As TrackableCollection(Of tblDLInvoiceLine))
            If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblDLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                _tblDLInvoiceLines = value
                If _tblDLInvoiceLines IsNot Nothing Then
                    AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblDLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

#End Region
#End Region
#Region "Change Tracking"

    ''' <summary>
    ''' Called by every scalar setter after the field is written. Any state other than Added or
    ''' Deleted becomes Modified on an edit, while an Added invoice stays Added and a Deleted one
    ''' stays Deleted.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' The event fires whether or not State changed, so listeners see every scalar change.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' Navigation changes raise the event but leave State as it is. When a Fixup method copies a
    ''' parent's key, that copy goes through the scalar setter and OnPropertyChanged, and State
    ''' changes there.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so outside code can subscribe only through the INotifyPropertyChanged
    ''' interface, for example by casting the invoice to it.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily on first access and hooked to HandleObjectStateChanging, so reading
    ''' ChangeTracker never yields Nothing and a new tracker always carries the deletion hook. It is
    ''' a DataMember, so the tracker's serialized state travels with the invoice and with Clone
    ''' copies.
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
        Set(value As ObjectChangeTracker)
            ' Swapping trackers moves the hook: the old tracker no longer clears this invoice's
            ' relations on deletion, and the new one does. Assigning Nothing leaves the field
            ' empty until the getter next creates a replacement.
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
    ''' Keeps the field out of formatters that use the Serializable attribute.
    ''' DataContractSerializer carries the tracker through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker reports a change to Deleted, every relation is cut through
    ''' ClearNavigationProperties. A deleted invoice leaves its parents' tblDLInvoices collections,
    ''' and its child collections are emptied. Transitions to any other state are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
#End Region
#Region "Deserialization Methods"

    ''' <summary>
    ''' Runs before DataContractSerializer fills any member. Setting the flag here suspends the
    ''' parent checks in the foreign-key setters and makes every Fixup method return at once, so
    ''' serialized links are restored as they were instead of being added a second time from the
    ''' other side.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Runs once this object's members are filled. Fixups resume only for later edits, and nothing
    ''' here replays them for the links just read. Enabling tracking means every invoice that comes
    ''' out of deserialization, including a Clone result, records its changes from here on.
    ''' </summary>
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Subclasses can read the flag to skip their own side effects during deserialization, and only
    ''' the two callback methods write it.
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

#End Region
#Region "NavigationProperty Fixup"
    ''' <summary>
    ''' Cuts every relation of this invoice, as HandleObjectStateChanging requires on deletion. The
    ''' four parent references go to Nothing, and the Fixup methods take this invoice out of each
    ''' parent's tblDLInvoices. The child collections are emptied, and their handlers release each
    ''' reported child that still points here and, with tracking on, record the removal.
    ''' Overridable, so a subclass can extend the set of relations it clears.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblActivityRateRuleResults.Clear()
        ' Clearing the reference leaves BillingPeriod holding its key, because
        ' FixuptblBillingPeriod writes the key only when a parent is attached. The same holds for
        ' tblInvoiceSet and tblDebtor below.
        Me.tblBillingPeriod = Nothing
        Me.tblDebtorsLetters.Clear()
        Me.tblDLCreditSubmissions.Clear()
        ' By contrast, clearing tblSummon also writes Nothing to SummonsID through FixuptblSummon.
        Me.tblSummon = Nothing
        Me.tblGroupMemberBillingPeriodBySponsorInvoiceTransID.Clear()
        Me.tblGroupMemberBillingPeriodByInvoiceTransID.Clear()
        Me.tblOnlineTuitions.Clear()
        Me.tblPupilApplications.Clear()
        Me.tblPupilTuitionCredits.Clear()
        Me.tblQuotes.Clear()
        Me.tblResourceApplications.Clear()
        Me.tblResourceHireLoanBillingPeriods.Clear()
        Me.tblSchoolBillings.Clear()
        Me.tblSubscriptionApplicationByInvoiceTransID.Clear()
        Me.tblSubscriptionApplicationBySponsorInvoiceTransID.Clear()
        Me.tblSubscriptionMemberBillingPeriodByInvoiceTransID.Clear()
        Me.tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID.Clear()
        Me.tblInvoiceSet = Nothing
        Me.tblEventDelegates.Clear()
        Me.tblPupilBillingPeriodByInvoiceTransID.Clear()
        Me.tblPupilBillingPeriodBySubsidyInvoiceTransID.Clear()
        Me.tblDebtor = Nothing
        Me.tblDLCredits.Clear()
        Me.tblDebtorBillingAdjustments.Clear()
        Me.tblDLInvoiceLines.Clear()
    End Sub

    ''' <summary>
    ''' Brings the parent side, the foreign key and the tracker in line after tblBillingPeriod
    ''' changes. Trace: moving from period A to period B first removes this invoice from
    ''' A.tblDLInvoices and adds it to B.tblDLInvoices unless it is already there. It then copies
    ''' B's key into BillingPeriod. With tracking on, it records A as the original reference and
    ''' starts tracking on B if B's tracking is off.
    ''' </summary>
    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        ' Skipped while deserializing, because both ends of each link are read from the stream and
        ' adding again would duplicate entries.
        If IsDeserializing Then
            Return
        End If

        ' The Contains check skips the Remove when the old parent no longer lists this invoice, as
        ' when a change to the parent's own collection started the move.
        If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoices.Contains(Me) Then
            previousValue.tblDLInvoices.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            ' Guarded so that when the parent's Add started this assignment, the invoice is not
            ' put into the same collection a second time.
            If Not Me.tblBillingPeriod.tblDLInvoices.Contains(Me) Then
                Me.tblBillingPeriod.tblDLInvoices.Add(Me)
            End If
            ' The key is copied through the BillingPeriod setter. The new parent's key matches, so
            ' that setter keeps the reference, updates the key and marks the invoice Modified
            ' where State allows.
            BillingPeriod = Me.tblBillingPeriod.BillingPeriod
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Detects an undo: if the stored original for "tblBillingPeriod" is the very instance
            ' now attached, the reference is back where it started, and the entry is dropped
            ' instead of another original being recorded. Example: A replaced by B records A, and
            ' replacing B by A then finds A stored and removes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso (ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod) Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' StartTracking is called on a newly attached parent only when its tracker has
            ' tracking off, so a parent that is already tracked is not restarted.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the steps of FixuptblBillingPeriod, with two differences for the nullable key. The
    ''' summons's key is wrapped in a Nullable before it goes into SummonsID. With the default
    ''' skipKeys of False, clearing the reference also sets SummonsID to Nothing.
    ''' </summary>
    Private Sub FixuptblSummon(previousValue As tblSummon, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoices.Contains(Me) Then
            previousValue.tblDLInvoices.Remove(Me)
        End If

        If Me.tblSummon IsNot Nothing Then
            If Not Me.tblSummon.tblDLInvoices.Contains(Me) Then
                Me.tblSummon.tblDLInvoices.Add(Me)
            End If

            ' Wrapped so that the SummonsID setter compares Nullable values. The setter then finds
            ' the attached summons's key equal to the new value and keeps the reference.
            SummonsID = New System.Nullable(Of System.Guid)(Me.tblSummon.SummonsID)
        ElseIf Not skipKeys Then
            ' Example: detaching summons S by assigning tblSummon = Nothing ends with SummonsID
            ' Nothing and S no longer listing this invoice. The three non-nullable keys instead
            ' keep their last value.
            SummonsID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Tracker handling matches FixuptblBillingPeriod under the name "tblSummon". Attaching
            ' a summons to an invoice that had none records Nothing as the original. Clearing it
            ' again finds Nothing stored and the current value Nothing, so the entry is removed.
            If ChangeTracker.OriginalValues.ContainsKey("tblSummon") AndAlso (ChangeTracker.OriginalValues("tblSummon") Is Me.tblSummon) Then
                ChangeTracker.OriginalValues.Remove("tblSummon")
            Else
                ChangeTracker.RecordOriginalValue("tblSummon", previousValue)
            End If
            If Me.tblSummon IsNot Nothing AndAlso Not Me.tblSummon.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSummon.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps tblInvoiceSet and InvoiceSetId aligned with the set's tblDLInvoices collection,
    ''' following the same order of steps as the other parent fixups. It unlinks from the previous
    ''' set, links to the new one and copies its key, then updates the tracker entry named
    ''' "tblInvoiceSet".
    ''' </summary>
    Private Sub FixuptblInvoiceSet(previousValue As tblInvoiceSet)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoices.Contains(Me) Then
            previousValue.tblDLInvoices.Remove(Me)
        End If

        If Me.tblInvoiceSet IsNot Nothing Then
            If Not Me.tblInvoiceSet.tblDLInvoices.Contains(Me) Then
                Me.tblInvoiceSet.tblDLInvoices.Add(Me)
            End If
            ' Only an attached set writes the key. Detaching leaves InvoiceSetId unchanged, so an
            ' invoice can keep a set key while tblInvoiceSet is Nothing.
            InvoiceSetId = Me.tblInvoiceSet.InvoiceSetId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Example: with tracking on, moving from set S to set T records S. Moving back to S
            ' finds S stored and removes the entry, leaving no recorded reference change.
            If ChangeTracker.OriginalValues.ContainsKey("tblInvoiceSet") AndAlso (ChangeTracker.OriginalValues("tblInvoiceSet") Is Me.tblInvoiceSet) Then
                ChangeTracker.OriginalValues.Remove("tblInvoiceSet")
            Else
                ChangeTracker.RecordOriginalValue("tblInvoiceSet", previousValue)
            End If
            If Me.tblInvoiceSet IsNot Nothing AndAlso Not Me.tblInvoiceSet.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblInvoiceSet.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for the debtor: unlink from the previous debtor's tblDLInvoices, link to the
    ''' new one, copy its key, then update the tracker under "tblDebtor".
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLInvoices.Contains(Me) Then
            previousValue.tblDLInvoices.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            If Not Me.tblDebtor.tblDLInvoices.Contains(Me) Then
                Me.tblDebtor.tblDLInvoices.Add(Me)
            End If
            ' The copy goes through the Debtor setter. Because the attached debtor's key equals
            ' the value being assigned, tblDebtor is kept.
            Debtor = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Compares by reference with Is, so a different tblDebtor object carrying the same key
            ' as the stored original does not count as an undo and is recorded as a change.
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor) Then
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
    ''' Runs on every CollectionChanged of tblActivityRateRuleResults. New items are handled before
    ''' old ones, so a Replace event first points the incoming result here and then releases the
    ''' outgoing one.
    ''' </summary>
    Private Sub FixuptblActivityRateRuleResults(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        ' NewItems is Nothing for a removal and OldItems is Nothing for an addition, so each block
        ' runs only for the change it handles. A Reset event carries neither list, so it changes
        ' no back-reference and records nothing.
        If e.NewItems IsNot Nothing Then
            For Each item As tblActivityRateRuleResult In e.NewItems
                ' Points each added result at this invoice, so adding to the collection is enough
                ' to relate the two from both sides.
                item.tblDLInvoice = Me
                ' Children are started and recorded only when this invoice is tracked. With
                ' tracking off the back-reference is still set, but neither tracker is touched.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ' The child's tracking is started before the addition is recorded, so the
                    ' child the tracker receives already has tracking on. The string is the
                    ' property name verbatim.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateRuleResults", item)
                End If
            Next
        End If

        ' Old items are processed after new ones within the same event, covering removals and the
        ' outgoing side of a replacement.
        If e.OldItems IsNot Nothing Then
            For Each item As tblActivityRateRuleResult In e.OldItems
                ' Only a result that still points at this invoice is released. If it was moved by
                ' assigning another invoice to its tblDLInvoice before leaving this collection, it
                ' already points elsewhere, and that link is left intact.
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' The removal is recorded whether or not the back-reference was cleared, as
                    ' long as this invoice is tracked.
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateRuleResults", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same add and remove handling for letters, under the tracker name "tblDebtorsLetters". An
    ''' added letter whose tracking is off is started before the addition is recorded.
    ''' </summary>
    Private Sub FixuptblDebtorsLetters(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtorsLetter In e.NewItems
                item.tblDLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorsLetters", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDebtorsLetter In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorsLetters", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' An untracked invoice still rewires tblDLInvoice on each submission but records nothing, so
    ''' edits made before tracking starts leave no entry in either tracker.
    ''' </summary>
    Private Sub FixuptblDLCreditSubmissions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCreditSubmission In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets tblDLInvoiceBySponsorInvoiceTransID rather than tblDLInvoice. A child that is also in
    ''' the by-invoice collection keeps its other back-reference untouched.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriodBySponsorInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.NewItems
                item.tblDLInvoiceBySponsorInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriodBySponsorInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceBySponsorInvoiceTransID, Me) Then
                    item.tblDLInvoiceBySponsorInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriodBySponsorInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets tblDLInvoiceByInvoiceTransID only. Removing a child from here releases that link and
    ''' leaves its sponsor link to this or another invoice as it was.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriodByInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.NewItems
                item.tblDLInvoiceByInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceByInvoiceTransID, Me) Then
                    item.tblDLInvoiceByInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Trace for an added tuition T on a tracked invoice: T.tblDLInvoice becomes this invoice,
    ''' T.StartTracking runs if T's tracking is off, and ("tblOnlineTuitions", T) is recorded as an
    ''' addition.
    ''' </summary>
    Private Sub FixuptblOnlineTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblOnlineTuition In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Trace for removing application P that still points here: P.tblDLInvoice becomes Nothing, and
    ''' with tracking on the removal of P is recorded under "tblPupilApplications".
    ''' </summary>
    Private Sub FixuptblPupilApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' While IsDeserializing is True the handler returns at once, so credits read from the stream
    ''' keep the tblDLInvoice they were serialized with.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilTuitionCredit In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A Replace of quote Q1 by Q2 points Q2 here first and then releases Q1 if Q1 still points
    ''' here. With tracking on, both the addition and the removal are recorded.
    ''' </summary>
    Private Sub FixuptblQuotes(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblQuote In e.NewItems
                item.tblDLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblQuotes", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblQuote In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblQuotes", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each added application is cast to tblResourceApplication in the loop, which the typed
    ''' collection guarantees for its items.
    ''' </summary>
    Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceApplication In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Records under "tblResourceHireLoanBillingPeriods". StartTracking is called on an added
    ''' period only when this invoice is tracked and the period's tracking is off.
    ''' </summary>
    Private Sub FixuptblResourceHireLoanBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblResourceHireLoanBillingPeriod In e.NewItems
                item.tblDLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblResourceHireLoanBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriods", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A school billing moved to another invoice before leaving this collection keeps its new
    ''' tblDLInvoice, because the reference check finds that it no longer points here.
    ''' </summary>
    Private Sub FixuptblSchoolBillings(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.NewItems
                item.tblDLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSchoolBilling In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchoolBillings", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps tblDLInvoiceByInvoiceTransID of each subscription application in step with this
    ''' collection. The sponsor link is handled only by the next handler.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplicationByInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblDLInvoiceByInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplicationByInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceByInvoiceTransID, Me) Then
                    item.tblDLInvoiceByInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplicationByInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets and clears tblDLInvoiceBySponsorInvoiceTransID. An application in both collections of
    ''' this invoice keeps its by-invoice link when it leaves this one.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplicationBySponsorInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblDLInvoiceBySponsorInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplicationBySponsorInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceBySponsorInvoiceTransID, Me) Then
                    item.tblDLInvoiceBySponsorInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplicationBySponsorInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Member billing periods added here get tblDLInvoiceByInvoiceTransID set to this invoice and
    ''' are recorded under the by-invoice property name.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriodByInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                item.tblDLInvoiceByInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceByInvoiceTransID, Me) Then
                    item.tblDLInvoiceByInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The sponsor counterpart, which sets tblDLInvoiceBySponsorInvoiceTransID and records under
    ''' the sponsor property name.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                item.tblDLInvoiceBySponsorInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceBySponsorInvoiceTransID, Me) Then
                    item.tblDLInvoiceBySponsorInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriodBySponsorInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Event delegates added here point their tblDLInvoice at this invoice. With tracking on,
    ''' removals are recorded under "tblEventDelegates".
    ''' </summary>
    Private Sub FixuptblEventDelegates(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblEventDelegate In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblEventDelegates", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets tblDLInvoiceByInvoiceTransID on pupil billing periods. A period in both pupil
    ''' collections keeps its subsidy link when it leaves this one.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriodByInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.NewItems
                item.tblDLInvoiceByInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceByInvoiceTransID, Me) Then
                    item.tblDLInvoiceByInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriodByInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets and clears tblDLInvoiceBySubsidyInvoiceTransID, independently of the by-invoice link
    ''' handled above.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriodBySubsidyInvoiceTransID(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.NewItems
                item.tblDLInvoiceBySubsidyInvoiceTransID = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriodBySubsidyInvoiceTransID", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilBillingPeriod In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoiceBySubsidyInvoiceTransID, Me) Then
                    item.tblDLInvoiceBySubsidyInvoiceTransID = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriodBySubsidyInvoiceTransID", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Credits are recorded under "tblDLCredits". An added credit is started before it is recorded
    ''' if its tracking is off.
    ''' </summary>
    Private Sub FixuptblDLCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLCredit In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCredits", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Billing adjustments removed from here lose their tblDLInvoice only when it still names this
    ''' invoice. The removal is recorded either way while this invoice is tracked.
    ''' </summary>
    Private Sub FixuptblDebtorBillingAdjustments(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDebtorBillingAdjustment In e.NewItems
                item.tblDLInvoice = Me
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
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Invoice lines added here get tblDLInvoice set to this invoice. Lines cleared by
    ''' ClearNavigationProperties during deletion are released and, with tracking on, recorded as
    ''' removed from "tblDLInvoiceLines".
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.NewItems
                item.tblDLInvoice = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If

                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDLInvoiceLine In e.OldItems
                If Object.ReferenceEquals(item.tblDLInvoice, Me) Then
                    item.tblDLInvoice = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)
                End If
            Next
        End If
    End Sub

#End Region
End Class

End Namespace
