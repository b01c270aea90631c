' Represents one school billing row as a self-tracking, data-contract-serializable entity linked
' to a billing period, an invoice, an internal billing record, a ledger code and a school. Scalar
' setters hand the old value to the ObjectChangeTracker and mark the entity Modified through
' OnPropertyChanged. Foreign-key setters drop a navigation reference whose key no longer matches.
' Navigation setters call a Fixup method that moves this row between the parents'
' tblSchoolBillings collections, copies the parent's key into the foreign key and records the
' previous reference. The IsDeserializing flag, set by the serializer callbacks, suspends that
' fixup until the graph is fully read.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.CompilerServices

Namespace Models

''' <summary>
''' With IsReference, an instance reached through several references deserializes as one object,
''' which the two-way links between this row and its parents need. The KnownType list names each
''' related type reachable through the navigation properties, so the serializer can read them as
''' part of the graph.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=true)> _
<KnownType(GetType(tblBillingPeriod))> _
<KnownType(GetType(tblDLInvoice))> _
<KnownType(GetType(tblInternalBilling))> _
<KnownType(GetType(tblLedgerCode))> _
<KnownType(GetType(tblSchool))> _
Public Class tblSchoolBilling
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "School_Billing"

    ''' <summary>
    ''' Primary key. Unlike the other scalars, its setter records no original value. Once tracking
    ''' is on, the key may change only while the entity is Added: a tracked row in Unchanged or
    ''' Modified state throws on any new Guid. Assigning the value it already holds is a no-op,
    ''' because the equality check comes first.
    ''' </summary>
    <DataMember()> _
    Public Property SchoolBilling() As System.Guid
        Get
            Return _schoolBilling
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_schoolBilling, value)) Then
                If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'SchoolBilling' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _schoolBilling = value
                OnPropertyChanged("SchoolBilling")
            End If
        End Set
    End Property
    Private _schoolBilling As System.Guid

    <DataMember()> _
    Public Property BillingDate() As System.DateTime
        Get
            Return _billingDate
        End Get
        Set(ByVal value As System.DateTime)
            If (Not Object.Equals(_billingDate, value)) Then
                ' Every ordinary scalar setter follows this order: compare with Object.Equals so
                ' that reassigning the same value records nothing, hand the old value to the
                ' tracker under the property's name, store the new value, then call
                ' OnPropertyChanged, which can also move the state to Modified.
                Me.ChangeTracker.RecordOriginalValue("BillingDate", _billingDate)
                _billingDate = value
                OnPropertyChanged("BillingDate")
            End If
        End Set
    End Property
    Private _billingDate As System.DateTime

    <DataMember()> _
    Public Property RecordType() As System.Byte
        Get
            Return _recordType
        End Get
        Set(ByVal value As System.Byte)
            If (Not Object.Equals(_recordType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("RecordType", _recordType)
                _recordType = value
                OnPropertyChanged("RecordType")
            End If
        End Set
    End Property
    Private _recordType As System.Byte

    <DataMember()> _
    Public Property SubRecordType() As System.Byte
        Get
            Return _subRecordType
        End Get
        Set(ByVal value As System.Byte)
            If (Not Object.Equals(_subRecordType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SubRecordType", _subRecordType)
                _subRecordType = value
                OnPropertyChanged("SubRecordType")
            End If
        End Set
    End Property
    Private _subRecordType As System.Byte

    <DataMember()> _
    Public Property SourceType() As System.Byte
        Get
            Return _sourceType
        End Get
        Set(ByVal value As System.Byte)
            If (Not Object.Equals(_sourceType, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SourceType", _sourceType)
                _sourceType = value
                OnPropertyChanged("SourceType")
            End If
        End Set
    End Property
    Private _sourceType As System.Byte

    <DataMember()> _
    Public Property SourceID() As System.Guid
        Get
            Return _sourceID
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_sourceID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SourceID", _sourceID)
                _sourceID = value
                OnPropertyChanged("SourceID")
            End If
        End Set
    End Property
    Private _sourceID As System.Guid

    <DataMember()> _
    Public Property SubSourceID() As System.Nullable(Of System.Guid)
        Get
            Return _subSourceID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' For Nullable(Of Guid), Object.Equals treats two empty values as equal and treats an
            ' empty value as different from any Guid, including Guid.Empty. Clearing a set
            ' SubSourceID is therefore recorded as a change.
            If (Not Object.Equals(_subSourceID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SubSourceID", _subSourceID)
                _subSourceID = value
                OnPropertyChanged("SubSourceID")
            End If
        End Set
    End Property
    Private _subSourceID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property BillingPeriod() As System.Guid
        Get
            Return _billingPeriod
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_billingPeriod, value)) Then
                Me.ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                ' While the serializer is filling members, the key and the tblBillingPeriod
                ' reference arrive separately, so a temporary mismatch must not discard the
                ' reference. Outside deserialization, a parent whose BillingPeriod differs from
                ' the new key is unlinked. That runs FixuptblBillingPeriod, which removes this row
                ' from that parent's collection.
                If (Not Me.IsDeserializing) Then
                    If (Me.tblBillingPeriod IsNot Nothing AndAlso Not Object.Equals(Me.tblBillingPeriod.BillingPeriod, value)) Then
                        Me.tblBillingPeriod = Nothing
                    End If
                End If
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    Private _billingPeriod As System.Guid

    <DataMember()> _
    Public Property Duration() As System.Int32
        Get
            Return _duration
        End Get
        Set(ByVal value As System.Int32)
            If (Not Object.Equals(_duration, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property
    Private _duration As System.Int32

    <DataMember()> _
    Public Property Sessions() As System.Byte
        Get
            Return _sessions
        End Get
        Set(ByVal value As System.Byte)
            If (Not Object.Equals(_sessions, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Sessions", _sessions)
                _sessions = value
                OnPropertyChanged("Sessions")
            End If
        End Set
    End Property
    Private _sessions As System.Byte

    <DataMember()> _
    Public Property Cost() As System.Decimal
        Get
            Return _cost
        End Get
        Set(ByVal value As System.Decimal)
            ' Decimal equality is by value, so assigning 1.00 when Cost holds 1.0 counts as no
            ' change and records nothing, even though the stored scale stays that of 1.0.
            If (Not Object.Equals(_cost, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Cost", _cost)
                _cost = value
                OnPropertyChanged("Cost")
            End If
        End Set
    End Property
    Private _cost As System.Decimal

    <DataMember()> _
    Public Property Narrative1() As System.String
        Get
            Return _narrative1
        End Get
        Set(ByVal value As System.String)
            ' Object.Equals compares strings by content, so Nothing and "" differ. The
            ' constructor's "" assignment therefore goes through the full setter path even on a
            ' new row.
            If (Not Object.Equals(_narrative1, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Narrative1", _narrative1)
                _narrative1 = value
                OnPropertyChanged("Narrative1")
            End If
        End Set
    End Property
    Private _narrative1 As System.String

    <DataMember()> _
    Public Property Narrative2() As System.String
        Get
            Return _narrative2
        End Get
        Set(ByVal value As System.String)
            If (Not Object.Equals(_narrative2, value)) Then
                Me.ChangeTracker.RecordOriginalValue("Narrative2", _narrative2)
                _narrative2 = value
                OnPropertyChanged("Narrative2")
            End If
        End Set
    End Property
    Private _narrative2 As System.String

    <DataMember()> _
    Public Property StartDate() As System.DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As System.DateTime)
            If (Not Object.Equals(_startDate, value)) Then
                Me.ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As System.DateTime

    <DataMember()> _
    Public Property InvoiceTransID() As System.Nullable(Of System.Guid)
        Get
            Return _invoiceTransID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If (Not Object.Equals(_invoiceTransID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                ' Trace of a key change while a linked invoice has a different TransID. The
                ' original value is recorded and tblDLInvoice is set to Nothing.
                ' FixuptblDLInvoice, called without skipKeys, then sets InvoiceTransID to Nothing
                ' through this same setter, raising a change for Nothing. Control returns here,
                ' stores the requested value and raises a second change, so listeners see an
                ' intermediate Nothing before the final key.
                If (Not Me.IsDeserializing) Then
                    If (Me.tblDLInvoice IsNot Nothing AndAlso Not Object.Equals(Me.tblDLInvoice.TransID, value)) Then
                        Me.tblDLInvoice = Nothing
                    End If
                End If
                _invoiceTransID = value
                OnPropertyChanged("InvoiceTransID")
            End If
        End Set
    End Property
    Private _invoiceTransID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property SchoolID() As System.Guid
        Get
            Return _schoolID
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_schoolID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                ' Same guarded unlink as the other key setters. FixuptblSchool leaves SchoolID
                ' untouched when the reference becomes Nothing, so the assignment below is the
                ' only write to the key in this path.
                If (Not Me.IsDeserializing) Then
                    If (Me.tblSchool IsNot Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value)) Then
                        Me.tblSchool = Nothing
                    End If
                End If
                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property
    Private _schoolID As System.Guid

    <DataMember()> _
    Public Property InternalBillingID() As System.Nullable(Of System.Guid)
        Get
            Return _internalBillingID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If (Not Object.Equals(_internalBillingID, value)) Then
                Me.ChangeTracker.RecordOriginalValue("InternalBillingID", _internalBillingID)
                ' As with the invoice key, unlinking here runs FixuptblInternalBilling, which
                ' writes Nothing into InternalBillingID before this setter stores the new value.
                If (Not Me.IsDeserializing) Then
                    If (Me.tblInternalBilling IsNot Nothing AndAlso Not Object.Equals(Me.tblInternalBilling.TransID, value)) Then
                        Me.tblInternalBilling = Nothing
                    End If
                End If
                _internalBillingID = value
                OnPropertyChanged("InternalBillingID")
            End If
        End Set
    End Property
    Private _internalBillingID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property LedgerCode() As System.Guid
        Get
            Return _ledgerCode
        End Get
        Set(ByVal value As System.Guid)
            If (Not Object.Equals(_ledgerCode, value)) Then
                Me.ChangeTracker.RecordOriginalValue("LedgerCode", _ledgerCode)
                If (Not Me.IsDeserializing) Then
                    If (Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value)) Then
                        Me.tblLedgerCode = Nothing
                    End If
                End If
                _ledgerCode = value
                OnPropertyChanged("LedgerCode")
            End If
        End Set
    End Property
    Private _ledgerCode As System.Guid

    <DataMember()> _
    Public Property DiscountPercentage() As System.Decimal
        Get
            Return _discountPercentage
        End Get
        Set(ByVal value As System.Decimal)
            If (Not Object.Equals(_discountPercentage, value)) Then
                Me.ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                _discountPercentage = value
                OnPropertyChanged("DiscountPercentage")
            End If
        End Set
    End Property
    Private _discountPercentage As System.Decimal

    <DataMember()> _
    Public Property DiscountAmount() As System.Decimal
        Get
            Return _discountAmount
        End Get
        Set(ByVal value As System.Decimal)
            If (Not Object.Equals(_discountAmount, value)) Then
                Me.ChangeTracker.RecordOriginalValue("DiscountAmount", _discountAmount)
                _discountAmount = value
                OnPropertyChanged("DiscountAmount")
            End If
        End Set
    End Property
    Private _discountAmount As System.Decimal

#End Region
#Region "Navigation Properties"

    <DataMember()> _
    Public Property tblBillingPeriod() As tblBillingPeriod
        Get
            Return _tblBillingPeriod
        End Get
        Set(ByVal value As tblBillingPeriod)
            ' Navigation setters compare by reference, not by key, so assigning a different
            ' instance with the same billing period key still runs the fixup and re-links. The
            ' previous value is captured first because the fixup needs it to leave the old
            ' parent's collection.
            If (Not Object.ReferenceEquals(_tblBillingPeriod, value)) Then
                Dim previousValue As tblBillingPeriod = _tblBillingPeriod
                _tblBillingPeriod = value
                FixuptblBillingPeriod(previousValue)
                ' OnNavigationPropertyChanged only raises PropertyChanged. The state change for a
                ' relinked row comes from the foreign-key setter called inside the fixup, and only
                ' when that key actually differs.
                OnNavigationPropertyChanged("tblBillingPeriod")
            End If
        End Set
    End Property
    Private _tblBillingPeriod As tblBillingPeriod

    <DataMember()> _
    Public Property tblDLInvoice() As tblDLInvoice
        Get
            Return _tblDLInvoice
        End Get
        Set(ByVal value As tblDLInvoice)
            If (Not Object.ReferenceEquals(_tblDLInvoice, value)) Then
                Dim previousValue As tblDLInvoice = _tblDLInvoice
                _tblDLInvoice = value
                FixuptblDLInvoice(previousValue)
                OnNavigationPropertyChanged("tblDLInvoice")
            End If
        End Set
    End Property
    Private _tblDLInvoice As tblDLInvoice

    <DataMember()> _
    Public Property tblInternalBilling() As tblInternalBilling
        Get
            Return _tblInternalBilling
        End Get
        Set(ByVal value As tblInternalBilling)
            If (Not Object.ReferenceEquals(_tblInternalBilling, value)) Then
                Dim previousValue As tblInternalBilling = _tblInternalBilling
                _tblInternalBilling = value
                FixuptblInternalBilling(previousValue)
                OnNavigationPropertyChanged("tblInternalBilling")
            End If
        End Set
    End Property
    Private _tblInternalBilling As tblInternalBilling

    <DataMember()> _
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(ByVal value As tblLedgerCode)
            If (Not Object.ReferenceEquals(_tblLedgerCode, value)) Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property
    Private _tblLedgerCode As tblLedgerCode

    <DataMember()> _
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(ByVal value As tblSchool)
            If (Not Object.ReferenceEquals(_tblSchool, value)) Then
                Dim previousValue As tblSchool = _tblSchool
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

#End Region

    Sub New()
        ' A fresh Guid goes through the key setter, whose guard reads ChangeTracker. That read
        ' creates the tracker and subscribes HandleObjectStateChanging on first use.
        Me.SchoolBilling = Guid.NewGuid()
        ' In Visual Basic, Nothing assigned to a value type is that type's default
        ' (DateTime.MinValue, 0, Guid.Empty), which equals the freshly initialised field. These
        ' setters, and the Nullable ones below, therefore return at their equality check without
        ' recording anything.
        Me.BillingDate = Nothing
        Me.RecordType = Nothing
        Me.SubRecordType = Nothing
        Me.SourceType = Nothing
        Me.SourceID = Nothing
        Me.SubSourceID = Nothing
        Me.BillingPeriod = Nothing
        Me.Duration = Nothing
        Me.Sessions = Nothing
        Me.Cost = Nothing
        Me.Narrative1 = ""
        Me.Narrative2 = ""
        Me.StartDate = Nothing
        Me.InvoiceTransID = Nothing
        Me.SchoolID = Nothing
        Me.InternalBillingID = Nothing
        Me.LedgerCode = Nothing
        Me.DiscountAmount = Nothing
    End Sub

    ''' <summary>
    ''' Returns the key field directly, bypassing the property. The value is the Guid assigned in
    ''' the constructor unless it was replaced through SchoolBilling or by deserialization.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        Return _schoolBilling
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "School Billing"
    End Function

    ''' <summary>
    ''' Builds a new list on every call, in declaration order. It holds each scalar property except
    ''' the key SchoolBilling, and no navigation property. Callers may modify the returned list
    ''' without affecting later calls.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Properties As New List(Of String)
        Properties.Add("BillingDate")
        Properties.Add("RecordType")
        Properties.Add("SubRecordType")
        Properties.Add("SourceType")
        Properties.Add("SourceID")
        Properties.Add("SubSourceID")
        Properties.Add("BillingPeriod")
        Properties.Add("Duration")
        Properties.Add("Sessions")
        Properties.Add("Cost")
        Properties.Add("Narrative1")
        Properties.Add("Narrative2")
        Properties.Add("StartDate")
        Properties.Add("InvoiceTransID")
        Properties.Add("SchoolID")
        Properties.Add("InternalBillingID")
        Properties.Add("LedgerCode")
        Properties.Add("DiscountPercentage")
        Properties.Add("DiscountAmount")

        Return Properties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Lower-casing makes the match case-insensitive, so "SchoolID" and "schoolid" both map to
        ' tblSchool. A Nothing argument throws here at ToLower.
        Dim Key As String = ForeignKeyPropertyName.ToLower
        Select Case Key
            Case "billingperiod"
                Return GetType(Models.tblBillingPeriod)
            Case "invoicetransid"
                Return GetType(Models.tblDLInvoice)
            Case "internalbillingid"
                Return GetType(Models.tblInternalBilling)
            Case "ledgercode"
                Return GetType(Models.tblLedgerCode)
            Case "schoolid"
                Return GetType(Models.tblSchool)

            ' Names that are not foreign keys, such as "SchoolBilling", "Cost" or a navigation
            ' property name, yield Nothing rather than an error.
            Case Else
                Return Nothing

        End Select

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblSchoolBillings"
    End Function

    ''' <summary>
    ''' This class holds no child collection, so the result is False for any entity. A Nothing
    ''' argument raises NullReferenceException at GetType before that point.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection


        Dim EntityType As Type = Entity.GetType

        Return False

    End Function

    ''' <summary>
    ''' Same as AddEntityToCollection: False for any entity, and NullReferenceException for Nothing.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection


        Dim EntityType As Type = Entity.GetType

        Return False

    End Function


    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone


        ' Deep copy by a DataContractSerializer round trip through memory. The navigation
        ' properties and the tracker are data members, so reachable related entities are copied
        ' too, and IsReference keeps shared instances shared within the copy.
        Dim s As New DataContractSerializer(GetType(tblSchoolBilling))
        Using ms As New MemoryStream
            s.WriteObject(ms, Me)
            ' The stream must be rewound after writing; otherwise ReadObject would start at the
            ' end of the written data.
            ms.Position = 0
            ' Reading the copy runs OnDeserializedMethod on it, so the clone comes back with
            ' change tracking enabled whether or not the source had it.
            Return DirectCast(s.ReadObject(ms), tblSchoolBilling)

        End Using

    End Function

#Region "INotifyPropertyChanged Members"
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)

        ' Added and Deleted are left as they are, so a property edit never overwrites either
        ' state. Any other state becomes Modified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes raise the event without touching the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region
#Region "ChangeTracking"

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily, so reading ChangeTracker never returns Nothing. The
            ' handler is wired at creation, so deletion cleanup works even for a tracker nobody
            ' assigned.
            If (_changeTracker Is Nothing) Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' Unsubscribing from the old tracker before switching stops a replaced tracker from
            ' still driving this entity's cleanup. Assigning Nothing leaves no subscription, and
            ' the next read creates a fresh tracker.
            If (Not _changeTracker Is Nothing) Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If (Not _changeTracker Is Nothing) Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized keeps the field out of Serializable-style formatters, while the DataMember
    ''' property above carries the tracker in data contract serialization.
    ''' </summary>
    <NonSerialized()> Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' Only a transition into Deleted triggers cleanup. Through ClearNavigationProperties, each
        ' fixup then removes this row from its parents' collections.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Set only by the two serializer callbacks below. Read by the key setters and the Fixup
    ''' methods to suspend relationship maintenance.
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

    <System.Runtime.Serialization.OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Runs before any member is read, so every setter call made by the serializer sees the
        ' flag set.
        Me.IsDeserializing = True

    End Sub

    <System.Runtime.Serialization.OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' The flag is cleared before tracking is enabled, so later edits go through normal fixup.
        ' No fixup is replayed for the relationships read during deserialization.
        Me.IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Setting each reference to Nothing runs the matching fixup. That also sets InvoiceTransID and
    ''' InternalBillingID to Nothing, but keeps BillingPeriod, LedgerCode and SchoolID.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblBillingPeriod = Nothing
        Me.tblDLInvoice = Nothing
        Me.tblInternalBilling = Nothing
        Me.tblLedgerCode = Nothing
        Me.tblSchool = Nothing
    End Sub
#End Region

    Private Sub FixuptblBillingPeriod(previousValue As tblBillingPeriod)
        If IsDeserializing Then
            Return
        End If

        ' Contains is checked before Remove here and before Add below, so repeated fixups never
        ' add a second entry for this row to a parent's collection.
        If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBillings.Contains(Me) Then
            previousValue.tblSchoolBillings.Remove(Me)
        End If

        If Me.tblBillingPeriod IsNot Nothing Then
            If Not Me.tblBillingPeriod.tblSchoolBillings.Contains(Me) Then
                Me.tblBillingPeriod.tblSchoolBillings.Add(Me)
            End If
            ' Copying the parent's key goes through the BillingPeriod setter. Because the
            ' reference now matches that key, the setter's unlink check does not fire again.
            Me.BillingPeriod = Me.tblBillingPeriod.BillingPeriod
        End If

        ' If the recorded original reference is the one now assigned, the change has been undone
        ' and the entry is dropped; otherwise the previous reference goes to RecordOriginalValue.
        ' Example: changing A to B hands A to RecordOriginalValue, and then changing B back to A
        ' removes the entry.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingPeriod") AndAlso _
                ChangeTracker.OriginalValues("tblBillingPeriod") Is Me.tblBillingPeriod Then
                ChangeTracker.OriginalValues.Remove("tblBillingPeriod")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingPeriod", previousValue)
            End If
            ' The new parent gets StartTracking only if its tracker reports tracking disabled. The
            ' previous parent's tracking is left as it was.
            If Me.tblBillingPeriod IsNot Nothing AndAlso Not Me.tblBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblBillingPeriod.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the period, ledger and school fixups, this one clears the nullable invoice key when
    ''' the reference becomes Nothing. When skipKeys is True, the key keeps its value instead.
    ''' </summary>
    Private Sub FixuptblDLInvoice(previousValue As tblDLInvoice, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBillings.Contains(Me) Then
            previousValue.tblSchoolBillings.Remove(Me)
        End If

        If Me.tblDLInvoice IsNot Nothing Then
            If Not Me.tblDLInvoice.tblSchoolBillings.Contains(Me) Then
                Me.tblDLInvoice.tblSchoolBillings.Add(Me)
            End If
            Me.InvoiceTransID = Me.tblDLInvoice.TransID
        ElseIf Not skipKeys Then
            Me.InvoiceTransID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLInvoice") AndAlso _
                ChangeTracker.OriginalValues("tblDLInvoice") Is Me.tblDLInvoice Then
                ChangeTracker.OriginalValues.Remove("tblDLInvoice")
            Else
                ChangeTracker.RecordOriginalValue("tblDLInvoice", previousValue)
            End If
            If Me.tblDLInvoice IsNot Nothing AndAlso Not Me.tblDLInvoice.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDLInvoice.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the invoice fixup, applied to InternalBillingID, which is copied from the
    ''' linked record's TransID and cleared on unlink unless skipKeys is True.
    ''' </summary>
    Private Sub FixuptblInternalBilling(previousValue As tblInternalBilling, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBillings.Contains(Me) Then
            previousValue.tblSchoolBillings.Remove(Me)
        End If

        If Me.tblInternalBilling IsNot Nothing Then
            If Not Me.tblInternalBilling.tblSchoolBillings.Contains(Me) Then
                Me.tblInternalBilling.tblSchoolBillings.Add(Me)
            End If
            Me.InternalBillingID = Me.tblInternalBilling.TransID
        ElseIf Not skipKeys Then
            Me.InternalBillingID = Nothing
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblInternalBilling") AndAlso _
                ChangeTracker.OriginalValues("tblInternalBilling") Is Me.tblInternalBilling Then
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
    ''' LedgerCode is a non-nullable Guid, and nothing here resets it. Removing the reference
    ''' unlinks the collections but leaves the key holding the old ledger code id.
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBillings.Contains(Me) Then
            previousValue.tblSchoolBillings.Remove(Me)
        End If

        If Me.tblLedgerCode IsNot Nothing Then
            If Not Me.tblLedgerCode.tblSchoolBillings.Contains(Me) Then
                Me.tblLedgerCode.tblSchoolBillings.Add(Me)
            End If
            Me.LedgerCode = Me.tblLedgerCode.LedgerCodeId
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso _
                ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                ChangeTracker.OriginalValues.Remove("tblLedgerCode")
            Else
                ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
            End If
            If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblLedgerCode.StartTracking()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the ledger fixup. Removing the school reference unlinks the collections but
    ''' keeps SchoolID, which is overwritten only when a new school is assigned.
    ''' </summary>
    Private Sub FixuptblSchool(previousValue As tblSchool)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblSchoolBillings.Contains(Me) Then
            previousValue.tblSchoolBillings.Remove(Me)
        End If

        If Me.tblSchool IsNot Nothing Then
            If Not Me.tblSchool.tblSchoolBillings.Contains(Me) Then
                Me.tblSchool.tblSchoolBillings.Add(Me)
            End If
            Me.SchoolID = Me.tblSchool.SchoolID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso _
                ChangeTracker.OriginalValues("tblSchool") Is Me.tblSchool Then
                ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            If Me.tblSchool IsNot Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSchool.StartTracking()
            End If
        End If
    End Sub

End Class

End Namespace
