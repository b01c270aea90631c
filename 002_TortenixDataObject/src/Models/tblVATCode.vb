' Holds one VAT code record: a Guid key, a description, a rate and an archive flag, plus fifteen
' collections of the records that refer to it. Scalar setters hand the old value to the
' ObjectChangeTracker before changing a field and then mark the record Modified. The key can only
' change while the record is untracked or Added. Each collection is created lazily and wired to a
' Fixup handler, which keeps the child's tblVATCode back-reference in step and logs additions and
' removals with the tracker. When the tracker moves to Deleted, all collections are emptied.
' DataContract deserialization suspends the fixups until it finishes and then switches tracking
' on, so a Clone comes back already tracked.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject.Models

Namespace Models
''' <summary>
''' IsReference makes DataContractSerializer write shared objects once and keep cycles, which
''' matters because every child points back to this record. The KnownType list matches the fifteen
''' child collection types, so the serializer recognises them inside the graph.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblActivityGroup))> _
<KnownType(GetType(tblAsset))> _
<KnownType(GetType(tblCashPaid))> _
<KnownType(GetType(tblCheque))> _
<KnownType(GetType(tblCLCreditLine))> _
<KnownType(GetType(tblCLInvoiceLine))> _
<KnownType(GetType(tblCreditTransfer))> _
<KnownType(GetType(tblDLCreditLine))> _
<KnownType(GetType(tblDLCreditLineSubmission))> _
<KnownType(GetType(tblExpense))> _
<KnownType(GetType(tblInternalBillingLine))> _
<KnownType(GetType(tblProduct))> _
<KnownType(GetType(tblResourceGroup))> _
<KnownType(GetType(tblGroup))> _
<KnownType(GetType(tblDLInvoiceLine))> _
Public Class tblVATCode
    Implements IRecordCard
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Unlike the other scalars, no original value is recorded for it. Instead, a
    ''' change is refused with InvalidOperationException while tracking is on and the state is
    ''' anything but Added. Example: a loaded record with tracking enabled throws when given a new
    ''' Guid, while the same record before tracking starts accepts it.
    ''' </summary>
    <DataMember()> _
    Public Property VATCode As Guid
        Get
            Return _vATCode
        End Get
        Set(ByVal value As Guid)
            ' Object.Equals boxes both Guids and compares them by value, so assigning the current
            ' key again is a silent no-op that skips both the key check and the event.
            If Not Object.Equals(_vATCode, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'VATCode' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing store for the key; EntityKey reads it directly instead of going through the
    ''' property.
    ''' </summary>
    Private _vATCode As Guid

    <DataMember()> _
    Public Property VATCodeDsc As String
        Get
            Return _vATCodeDsc
        End Get
        Set(ByVal value As String)
            ' Object.Equals treats two Nothing values as equal and compares strings by content, so
            ' only a real text change reaches the tracker.
            If Not Object.Equals(_vATCodeDsc, value) Then
                ' The original value is recorded before the field is overwritten, so the tracker
                ' receives the old text; swapping these two lines would hand it the new one.
                ChangeTracker.RecordOriginalValue("VATCodeDsc", _vATCodeDsc)
                _vATCodeDsc = value
                OnPropertyChanged("VATCodeDsc")
            End If
        End Set
    End Property
    Private _vATCodeDsc As String

    ''' <summary>
    ''' Rate stored as Single. Trace: an Unchanged record at 0 set to 20 records 0 as its original,
    ''' stores 20, and OnPropertyChanged moves the state to Modified. Setting 20 again stops at the
    ''' Equals test and raises nothing.
    ''' </summary>
    <DataMember()> _
    Public Property VATRate As Single
        Get
            Return _vATRate
        End Get
        Set(ByVal value As Single)
            If Not Object.Equals(_vATRate, value) Then
                ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                _vATRate = value
                OnPropertyChanged("VATRate")
            End If
        End Set
    End Property
    Private _vATRate As Single

    ''' <summary>
    ''' Archive flag, also reached through SetArchive and GetArchive. Both go through this property,
    ''' so archiving by either route records the original value and fires PropertyChanged.
    ''' </summary>
    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

#End Region
#Region "Navigation Properties"

    ''' <summary>
    ''' Child records of type tblActivityGroup that point at this VAT code. The getter creates the
    ''' collection on first read and subscribes FixuptblActivityGroups, so callers never see
    ''' Nothing. This also covers instances built by DataContractSerializer, which does not run the
    ''' constructor. The setter swaps the whole collection only while tracking is off; otherwise it
    ''' throws.
    ''' </summary>
    <DataMember()> _
    Public Property tblActivityGroups As TrackableCollection(Of tblActivityGroup)
        Get
            ' Creation and handler subscription happen together, so any collection this getter
            ' hands out is already wired to its fixup.
            If _tblActivityGroups Is Nothing Then
                _tblActivityGroups = New TrackableCollection(Of tblActivityGroup)()
                AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
            End If
            Return _tblActivityGroups
        End Get
        Set(ByVal value As TrackableCollection(Of tblActivityGroup))
            ' The test is ReferenceEquals, not content equality. Assigning the same collection
            ' object again does nothing, while a different object with identical items is still
            ' treated as a replacement.
            If Not Object.ReferenceEquals(_tblActivityGroups, value) Then
                ' The setter logs nothing per item, so swapping a collection on a tracked record
                ' would leave the tracker unaware of the new members; hence the exception.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler is detached from the outgoing collection, so later edits to that
                ' collection no longer touch this record's children or tracker.
                If _tblActivityGroups IsNot Nothing Then
                    RemoveHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                End If
                _tblActivityGroups = value
                ' Assigning Nothing is allowed. The field then stays Nothing until the next getter
                ' call creates a fresh empty collection.
                If _tblActivityGroups IsNot Nothing Then
                    AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                End If
                ' Navigation changes only raise PropertyChanged and leave the tracker state alone.
                ' Membership edits are logged by the fixup handler instead.
                OnNavigationPropertyChanged("tblActivityGroups")
            End If
        End Set
    End Property
    Private _tblActivityGroups As TrackableCollection(Of tblActivityGroup)

    ''' <summary>
    ''' Holds tblAsset children using the same lazy-create and guarded-replace pattern as
    ''' tblActivityGroups. Every collection it hands out is wired to FixuptblAssets.
    ''' </summary>
    <DataMember()> _
    Public Property tblAssets As TrackableCollection(Of tblAsset)
        Get
            If _tblAssets Is Nothing Then
                _tblAssets = New TrackableCollection(Of tblAsset)()
                AddHandler _tblAssets.CollectionChanged, AddressOf FixuptblAssets
            End If
            Return _tblAssets
        End Get
        Set(ByVal value As TrackableCollection(Of tblAsset))
            If Not Object.ReferenceEquals(_tblAssets, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblAssets IsNot Nothing Then
                    RemoveHandler _tblAssets.CollectionChanged, AddressOf FixuptblAssets
                End If
                _tblAssets = value
                If _tblAssets IsNot Nothing Then
                    AddHandler _tblAssets.CollectionChanged, AddressOf FixuptblAssets
                End If
                OnNavigationPropertyChanged("tblAssets")
            End If
        End Set
    End Property
    Private _tblAssets As TrackableCollection(Of tblAsset)

    ''' <summary>
    ''' Holds tblCashPaid children. Replacing this collection while tracking is enabled throws, just
    ''' as for every other navigation collection here.
    ''' </summary>
    <DataMember()> _
    Public Property tblCashPaids As TrackableCollection(Of tblCashPaid)
        Get
            If _tblCashPaids Is Nothing Then
                _tblCashPaids = New TrackableCollection(Of tblCashPaid)()
                AddHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
            End If
            Return _tblCashPaids
        End Get
        Set(ByVal value As TrackableCollection(Of tblCashPaid))
            If Not Object.ReferenceEquals(_tblCashPaids, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCashPaids IsNot Nothing Then
                    RemoveHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
                End If
                _tblCashPaids = value
                If _tblCashPaids IsNot Nothing Then
                    AddHandler _tblCashPaids.CollectionChanged, AddressOf FixuptblCashPaids
                End If
                OnNavigationPropertyChanged("tblCashPaids")
            End If
        End Set
    End Property
    Private _tblCashPaids As TrackableCollection(Of tblCashPaid)

    ''' <summary>
    ''' Holds tblCheque children. Because the getter self-creates, code can call tblCheques.Add
    ''' without a null check, and the FixuptblCheques handler then links the cheque back.
    ''' </summary>
    <DataMember()> _
    Public Property tblCheques As TrackableCollection(Of tblCheque)
        Get
            If _tblCheques Is Nothing Then
                _tblCheques = New TrackableCollection(Of tblCheque)()
                AddHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
            End If
            Return _tblCheques
        End Get
        Set(ByVal value As TrackableCollection(Of tblCheque))
            If Not Object.ReferenceEquals(_tblCheques, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCheques IsNot Nothing Then
                    RemoveHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                End If
                _tblCheques = value
                If _tblCheques IsNot Nothing Then
                    AddHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                End If
                OnNavigationPropertyChanged("tblCheques")
            End If
        End Set
    End Property
    Private _tblCheques As TrackableCollection(Of tblCheque)

    ''' <summary>
    ''' Holds tblCLCreditLine children. The handler is removed and re-added on replacement, so only
    ''' the current collection drives FixuptblCLCreditLines.
    ''' </summary>
    <DataMember()> _
    Public Property tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)
        Get
            If _tblCLCreditLines Is Nothing Then
                _tblCLCreditLines = New TrackableCollection(Of tblCLCreditLine)()
                AddHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
            End If
            Return _tblCLCreditLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblCLCreditLine))
            If Not Object.ReferenceEquals(_tblCLCreditLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCLCreditLines IsNot Nothing Then
                    RemoveHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                End If
                _tblCLCreditLines = value
                If _tblCLCreditLines IsNot Nothing Then
                    AddHandler _tblCLCreditLines.CollectionChanged, AddressOf FixuptblCLCreditLines
                End If
                OnNavigationPropertyChanged("tblCLCreditLines")
            End If
        End Set
    End Property
    Private _tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)

    ''' <summary>
    ''' Holds tblCLInvoiceLine children. Reading this property on a fresh or deserialized instance
    ''' creates an empty, wired collection as a side effect.
    ''' </summary>
    <DataMember()> _
    Public Property tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)
        Get
            If _tblCLInvoiceLines Is Nothing Then
                _tblCLInvoiceLines = New TrackableCollection(Of tblCLInvoiceLine)()
                AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
            End If
            Return _tblCLInvoiceLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblCLInvoiceLine))
            If Not Object.ReferenceEquals(_tblCLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                End If
                _tblCLInvoiceLines = value
                If _tblCLInvoiceLines IsNot Nothing Then
                    AddHandler _tblCLInvoiceLines.CollectionChanged, AddressOf FixuptblCLInvoiceLines
                End If
                OnNavigationPropertyChanged("tblCLInvoiceLines")
            End If
        End Set
    End Property
    Private _tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)

    ''' <summary>
    ''' Holds tblCreditTransfer children. Its name, tblCreditTransfers, is the same string the fixup
    ''' passes to the tracker, so renaming the property means changing that literal too.
    ''' </summary>
    <DataMember()> _
    Public Property tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)
        Get
            If _tblCreditTransfers Is Nothing Then
                _tblCreditTransfers = New TrackableCollection(Of tblCreditTransfer)()
                AddHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
            End If
            Return _tblCreditTransfers
        End Get
        Set(ByVal value As TrackableCollection(Of tblCreditTransfer))
            If Not Object.ReferenceEquals(_tblCreditTransfers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCreditTransfers IsNot Nothing Then
                    RemoveHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                End If
                _tblCreditTransfers = value
                If _tblCreditTransfers IsNot Nothing Then
                    AddHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                End If
                OnNavigationPropertyChanged("tblCreditTransfers")
            End If
        End Set
    End Property
    Private _tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)

    ''' <summary>
    ''' Holds tblDLCreditLine children, following the same rules as the other collections: lazy
    ''' creation, replacement only while untracked, and PropertyChanged on swap.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)
        Get
            If _tblDLCreditLines Is Nothing Then
                _tblDLCreditLines = New TrackableCollection(Of tblDLCreditLine)()
                AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
            End If
            Return _tblDLCreditLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLCreditLine))
            If Not Object.ReferenceEquals(_tblDLCreditLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCreditLines IsNot Nothing Then
                    RemoveHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                _tblDLCreditLines = value
                If _tblDLCreditLines IsNot Nothing Then
                    AddHandler _tblDLCreditLines.CollectionChanged, AddressOf FixuptblDLCreditLines
                End If
                OnNavigationPropertyChanged("tblDLCreditLines")
            End If
        End Set
    End Property
    Private _tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)

    ''' <summary>
    ''' Holds tblDLCreditLineSubmission children. ClearNavigationProperties empties this collection
    ''' along with the rest when the record moves to Deleted.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)
        Get
            If _tblDLCreditLineSubmissions Is Nothing Then
                _tblDLCreditLineSubmissions = New TrackableCollection(Of tblDLCreditLineSubmission)()
                AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
            End If
            Return _tblDLCreditLineSubmissions
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLCreditLineSubmission))
            If Not Object.ReferenceEquals(_tblDLCreditLineSubmissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    RemoveHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                End If
                _tblDLCreditLineSubmissions = value
                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    AddHandler _tblDLCreditLineSubmissions.CollectionChanged, AddressOf FixuptblDLCreditLineSubmissions
                End If
                OnNavigationPropertyChanged("tblDLCreditLineSubmissions")
            End If
        End Set
    End Property
    Private _tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)

    ''' <summary>
    ''' Holds tblExpense children. The getter returns the same instance on every call until the
    ''' setter replaces it.
    ''' </summary>
    <DataMember()> _
    Public Property tblExpenses As TrackableCollection(Of tblExpense)
        Get
            If _tblExpenses Is Nothing Then
                _tblExpenses = New TrackableCollection(Of tblExpense)()
                AddHandler _tblExpenses.CollectionChanged, AddressOf FixuptblExpenses
            End If
            Return _tblExpenses
        End Get
        Set(ByVal value As TrackableCollection(Of tblExpense))
            If Not Object.ReferenceEquals(_tblExpenses, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblExpenses IsNot Nothing Then
                    RemoveHandler _tblExpenses.CollectionChanged, AddressOf FixuptblExpenses
                End If
                _tblExpenses = value
                If _tblExpenses IsNot Nothing Then
                    AddHandler _tblExpenses.CollectionChanged, AddressOf FixuptblExpenses
                End If
                OnNavigationPropertyChanged("tblExpenses")
            End If
        End Set
    End Property
    Private _tblExpenses As TrackableCollection(Of tblExpense)

    ''' <summary>
    ''' Holds tblInternalBillingLine children. AddEntityToCollection and RemoveEntityFromCollection
    ''' reach this collection when given an entity of exactly that type.
    ''' </summary>
    <DataMember()> _
    Public Property tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)
        Get
            If _tblInternalBillingLines Is Nothing Then
                _tblInternalBillingLines = New TrackableCollection(Of tblInternalBillingLine)()
                AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
            End If
            Return _tblInternalBillingLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblInternalBillingLine))
            If Not Object.ReferenceEquals(_tblInternalBillingLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblInternalBillingLines IsNot Nothing Then
                    RemoveHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                End If
                _tblInternalBillingLines = value
                If _tblInternalBillingLines IsNot Nothing Then
                    AddHandler _tblInternalBillingLines.CollectionChanged, AddressOf FixuptblInternalBillingLines
                End If
                OnNavigationPropertyChanged("tblInternalBillingLines")
            End If
        End Set
    End Property
    Private _tblInternalBillingLines As TrackableCollection(Of tblInternalBillingLine)

    ''' <summary>
    ''' Holds tblProduct children. New products added here get their tblVATCode set to this record
    ''' by FixuptblProducts.
    ''' </summary>
    <DataMember()> _
    Public Property tblProducts As TrackableCollection(Of tblProduct)
        Get
            If _tblProducts Is Nothing Then
                _tblProducts = New TrackableCollection(Of tblProduct)()
                AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
            End If
            Return _tblProducts
        End Get
        Set(ByVal value As TrackableCollection(Of tblProduct))
            If Not Object.ReferenceEquals(_tblProducts, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblProducts IsNot Nothing Then
                    RemoveHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                _tblProducts = value
                If _tblProducts IsNot Nothing Then
                    AddHandler _tblProducts.CollectionChanged, AddressOf FixuptblProducts
                End If
                OnNavigationPropertyChanged("tblProducts")
            End If
        End Set
    End Property
    Private _tblProducts As TrackableCollection(Of tblProduct)

    ''' <summary>
    ''' Holds tblResourceGroup children. The setter raises PropertyChanged through
    ''' OnNavigationPropertyChanged, so swapping it never marks the record Modified.
    ''' </summary>
    <DataMember()> _
    Public Property tblResourceGroups As TrackableCollection(Of tblResourceGroup)
        Get
            If _tblResourceGroups Is Nothing Then
                _tblResourceGroups = New TrackableCollection(Of tblResourceGroup)()
                AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
            End If
            Return _tblResourceGroups
        End Get
        Set(ByVal value As TrackableCollection(Of tblResourceGroup))
            If Not Object.ReferenceEquals(_tblResourceGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceGroups IsNot Nothing Then
                    RemoveHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                _tblResourceGroups = value
                If _tblResourceGroups IsNot Nothing Then
                    AddHandler _tblResourceGroups.CollectionChanged, AddressOf FixuptblResourceGroups
                End If
                OnNavigationPropertyChanged("tblResourceGroups")
            End If
        End Set
    End Property
    Private _tblResourceGroups As TrackableCollection(Of tblResourceGroup)

    ''' <summary>
    ''' Holds tblGroup children, wired to FixuptblGroups and managed exactly like the other
    ''' collections.
    ''' </summary>
    <DataMember()> _
    Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)()
                AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
            End If
            Return _tblGroups
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroup))
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                _tblGroups = value
                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, AddressOf FixuptblGroups
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property
    Private _tblGroups As TrackableCollection(Of tblGroup)

    ''' <summary>
    ''' Holds tblDLInvoiceLine children. It is the last of the fifteen, and
    ''' ClearNavigationProperties clears it last.
    ''' </summary>
    <DataMember()> _
    Public Property tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)()
                AddHandler _tblDLInvoiceLines.CollectionChanged, AddressOf FixuptblDLInvoiceLines
            End If
            Return _tblDLInvoiceLines
        End Get
        Set(ByVal value As TrackableCollection(Of tblDLInvoiceLine))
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

    ''' <summary>
    ''' Each default goes through its property setter rather than the field, so the key check,
    ''' RecordOriginalValue and OnPropertyChanged all run, and the tracker is created on first use.
    ''' VATRate = 0 and Archive = False match the field defaults, so those two assignments stop at
    ''' the Equals test and raise nothing.
    ''' </summary>
    Public Sub New()
        ' A fresh Guid is made for each instance. Clone does not run the constructor, so a clone
        ' keeps the source key.
        Me.VATCode = System.Guid.NewGuid()
        Me.VATCodeDsc = ""
        Me.VATRate = 0
        Me.Archive = False

    End Sub

    ''' <summary>
    ''' In the IRecordCard view, the description doubles as the display text and the Guid key as the
    ''' identifier.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return VATCode
        End Get
    End Property

    ''' <summary>
    ''' Must stay equal to the key property's name. It is returned as a literal, so renaming VATCode
    ''' would not update it.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "VATCode"
        End Get
    End Property

    ''' <summary>
    ''' The parameter shadows the property name, hence Me.Archive on the left. Without Me, the
    ''' assignment would target the parameter itself.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Deletion is handed to MarkAsDeleted. If the tracker then signals a change to Deleted,
    ''' HandleObjectStateChanging empties every child collection.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Returns the same Guid as RecordCardID, read straight from the field.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _vATCode
    End Function



    ''' <summary>
    ''' Returns a fixed label with a space, distinct from the column name returned by
    ''' RecordCardIDColumnName.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "VAT Code"
    End Function

    ''' <summary>
    ''' Lists the editable scalar properties, leaving out the VATCode key and all navigation
    ''' collections. A new list is built on every call, so a caller may modify it freely.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim lstTemp As New List(Of String)
        lstTemp.Add("VATCodeDsc")
        lstTemp.Add("VATRate")
        lstTemp.Add("Archive")

        Return lstTemp
    End Function

    ''' <summary>
    ''' ToLower throws NullReferenceException when the argument is Nothing. The Select has only Case
    ''' Else, so every foreign key name yields Nothing for this record.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim keyname As String
        keyname = ForeignKeyPropertyName.ToLower

        Select Case keyname

            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Routes an entity to the collection for its exact runtime type. Select Case compares Type
    ''' objects with =, so a subclass of a listed type falls to Case Else and returns False. Adding
    ''' goes through the lazy getter and raises CollectionChanged, so the fixup sets the child's
    ''' back-reference and, when tracking is on, logs the addition. Entity is narrowed implicitly to
    ''' the collection's element type.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim t As Type
        t = Entity.GetType
        Select Case t
            Case GetType(Tortenix.DataObject.Models.tblActivityGroup)
                Me.tblActivityGroups.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblAsset)
                Me.tblAssets.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCashPaid)
                Me.tblCashPaids.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCheque)
                Me.tblCheques.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCLCreditLine)
                Me.tblCLCreditLines.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCLInvoiceLine)
                Me.tblCLInvoiceLines.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCreditTransfer)
                Me.tblCreditTransfers.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLCreditLine)
                Me.tblDLCreditLines.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLCreditLineSubmission)
                Me.tblDLCreditLineSubmissions.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblExpense)
                Me.tblExpenses.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblInternalBillingLine)
                Me.tblInternalBillingLines.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblProduct)
                Me.tblProducts.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblResourceGroup)
                Me.tblResourceGroups.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblGroup)
                Me.tblGroups.Add(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLInvoiceLine)
                Me.tblDLInvoiceLines.Add(Entity)
                Return True
            ' An unrecognised type is reported with False rather than an exception, and no
            ' collection is touched.
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Mirror of AddEntityToCollection. True means the type was recognised, not that the entity was
    ''' found: the Boolean from Remove is discarded, so removing an entity that was never in the
    ''' collection still returns True.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim t As Type
        t = Entity.GetType
        Select Case t
            Case GetType(Tortenix.DataObject.Models.tblActivityGroup)
                Me.tblActivityGroups.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblAsset)
                Me.tblAssets.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCashPaid)
                Me.tblCashPaids.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCheque)
                Me.tblCheques.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCLCreditLine)
                Me.tblCLCreditLines.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCLInvoiceLine)
                Me.tblCLInvoiceLines.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblCreditTransfer)
                Me.tblCreditTransfers.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLCreditLine)
                Me.tblDLCreditLines.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLCreditLineSubmission)
                Me.tblDLCreditLineSubmissions.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblExpense)
                Me.tblExpenses.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblInternalBillingLine)
                Me.tblInternalBillingLines.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblProduct)
                Me.tblProducts.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblResourceGroup)
                Me.tblResourceGroups.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblGroup)
                Me.tblGroups.Remove(Entity)
                Return True
            Case GetType(Tortenix.DataObject.Models.tblDLInvoiceLine)
                Me.tblDLInvoiceLines.Remove(Entity)
                Return True

            ' An entity of an unlisted type leaves every collection untouched and returns False.
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Makes a deep copy through a DataContractSerializer round trip in memory. Everything
    ''' reachable through DataMember properties goes with it, including the child collections, their
    ''' own graphs and the change tracker; IsReference keeps shared objects and cycles intact. The
    ''' constructor does not run, so the copy keeps this record's Guid. OnDeserializedMethod
    ''' switches tracking on, so the copy refuses collection replacement and, unless Added, key
    ''' changes.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim ser As New DataContractSerializer(GetType(tblVATCode))

        Using str As New System.IO.MemoryStream
            ser.WriteObject(str, Me)

            ' Rewind after writing; otherwise ReadObject would start at the end of the stream and
            ' find no data.
            str.Position = 0

            ' ReadObject returns Object; CType narrows it to the concrete type, which the Function
            ' then returns as the interface.
            Return CType(ser.ReadObject(str), tblVATCode)

        End Using


    End Function

#Region "Change Tracking"

#Region "INotifyPropertyChanged Members"

    ''' <summary>
    ''' Marks scalar edits. Added and Deleted are kept as they are, and any other state becomes
    ''' Modified. Example: an Unchanged record becomes Modified after a VATCodeDsc edit, while an
    ''' Added one stays Added. The event is raised after the state change, so handlers already see
    ''' the new state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)

        If (Not (Me.ChangeTracker.State = ObjectState.Added OrElse Me.ChangeTracker.State = ObjectState.Deleted)) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' Used for collection swaps; it only notifies listeners and never touches the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' Declared Private but implementing INotifyPropertyChanged, so listeners subscribe through the
    ''' interface. RaiseEvent does nothing when no one is subscribed.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "IObjectWithChangeTracker Members"

    ''' <summary>
    ''' Marked as a DataMember, so the tracker travels with the record through DataContract
    ''' serialization, including Clone, and is restored through the setter below.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Lazy initialization.
            If Me._changeTracker Is Nothing Then
                Me._changeTracker = New ObjectChangeTracker
                ' Subscribing at creation means a tracker made on demand still reports Deleted
                ' transitions back to this record.
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' If the ChangeTracker is being replaced, need to (un)wire up its events. Setter used
            ' during deserialization.
            If Me._changeTracker IsNot Nothing Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If

            Me._changeTracker = value

            If Me._changeTracker IsNot Nothing Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only formatters driven by the Serializable attribute;
    ''' DataContractSerializer reaches the tracker through the property above instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Only a transition to Deleted matters here. It empties every child collection through
    ''' ClearNavigationProperties, so a deleted record no longer holds its children.
    ''' </summary>
    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)

        If e.NewState = ObjectState.Deleted Then

            Me.ClearNavigationProperties()

        End If

    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod; every Fixup handler
    ''' returns at once while it is set.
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

    ''' <summary>
    ''' Called by the serializer before any member is read, so items poured into the collections
    ''' during loading get no back-reference assignment and no addition logging.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)

        Me.IsDeserializing = True

    End Sub

    ''' <summary>
    ''' Runs after the whole object has been filled in.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)

        ' The flag is cleared before tracking is enabled, so any collection edit after this point
        ' is linked and logged normally.
        Me.IsDeserializing = False
        ' Tracking is switched on whatever the serialized tracker held, so every deserialized
        ' instance, Clone included, starts tracked. The getter creates a tracker if none was
        ' deserialized, so this line never meets Nothing.
        Me.ChangeTracker.ChangeTrackingEnabled = True

    End Sub

    ''' <summary>
    ''' Each getter call creates a collection first if it was never touched, so Clear always has a
    ''' target. The fixup handlers act only on NewItems and OldItems, so the effect on children
    ''' depends on the event arguments TrackableCollection supplies for Clear.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

        Me.tblActivityGroups.Clear()
        Me.tblAssets.Clear()
        Me.tblCashPaids.Clear()
        Me.tblCheques.Clear()
        Me.tblCLCreditLines.Clear()
        Me.tblCLInvoiceLines.Clear()
        Me.tblCreditTransfers.Clear()
        Me.tblDLCreditLines.Clear()
        Me.tblDLCreditLineSubmissions.Clear()
        Me.tblExpenses.Clear()
        Me.tblInternalBillingLines.Clear()
        Me.tblProducts.Clear()
        Me.tblResourceGroups.Clear()
        Me.tblGroups.Clear()
        Me.tblDLInvoiceLines.Clear()

    End Sub

#End Region

#End Region


#Region "Fixup Navigation Properties"

    ''' <summary>
    ''' Keeps both sides of the tblActivityGroups relationship in step whenever that collection
    ''' changes. New items are processed before old ones, so in a replacement the incoming child is
    ''' attached first and the outgoing one released afterwards. The collection name passed to the
    ''' tracker is a literal and must match the property name.
    ''' </summary>
    Private Sub FixuptblActivityGroups(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        ' The graph is being rebuilt during deserialization, so nothing is linked or logged until
        ' OnDeserializedMethod clears the flag.
        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            ' Each element is cast to tblActivityGroup; an item of any other type in the event
            ' would raise InvalidCastException.
            For Each item As tblActivityGroup In e.NewItems

                ' The back-reference is set even when tracking is off, so navigation from child to
                ' parent works on untracked graphs too.
                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    ' A child joining a tracked parent starts tracking too, so its own later edits
                    ' are recorded; a child that is already tracked is left as is.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    ' Logging happens only while this record is tracked; an addition made while
                    ' untracked leaves no trace in the tracker.
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblActivityGroups", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblActivityGroup In e.OldItems

                ' The back-reference is cleared only if it still points here. If the child was
                ' re-pointed to another VAT code before leaving this collection, that link is kept
                ' rather than wiped out.
                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                ' The removal is logged even when the back-reference was left alone, so the
                ' tracker still sees the item leave this collection.
                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityGroups", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Uses the same add-then-remove protocol as FixuptblActivityGroups, for tblAsset children
    ''' logged under the name tblAssets.
    ''' </summary>
    Private Sub FixuptblAssets(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblAsset In e.NewItems

                ' An added asset is pointed at this record before any tracking decision, so the
                ' link exists whether or not tracking is enabled.
                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblAssets", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblAsset In e.OldItems

                ' A removed asset is detached only if it still refers to this record by reference.
                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblAssets", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblCashPaid children: links and, when tracked, logs additions under tblCashPaids,
    ''' then releases and logs removals.
    ''' </summary>
    Private Sub FixuptblCashPaids(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblCashPaid In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    ' An untracked cash-paid row is started on tracking before its addition is
                    ' logged, so both parent and child record the change.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCashPaids", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblCashPaid In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCashPaids", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblCheque children, with the same deserialization guard, back-reference handling and
    ''' tracking rules as the other fixups.
    ''' </summary>
    Private Sub FixuptblCheques(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblCheque In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCheques", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblCheque In e.OldItems

                ' A cheque moved to another VAT code keeps its new link; only a cheque still
                ' pointing here is set to Nothing.
                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCheques", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblCLCreditLine children, logged under tblCLCreditLines; the literal must stay in
    ''' step with the property name.
    ''' </summary>
    Private Sub FixuptblCLCreditLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblCLCreditLine In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLCreditLines", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblCLCreditLine In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLCreditLines", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblCLInvoiceLine children. A Replace event carries both lists, so the new line is
    ''' attached before the old one is released.
    ''' </summary>
    Private Sub FixuptblCLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblCLInvoiceLine In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLInvoiceLines", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblCLInvoiceLine In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLInvoiceLines", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblCreditTransfer children; like all fixups, it does nothing while IsDeserializing
    ''' is set.
    ''' </summary>
    Private Sub FixuptblCreditTransfers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblCreditTransfer In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    ' The addition is recorded on this record's tracker, not on the transfer's own
                    ' tracker.
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCreditTransfers", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblCreditTransfer In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCreditTransfers", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblDLCreditLine children, logged under tblDLCreditLines.
    ''' </summary>
    Private Sub FixuptblDLCreditLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblDLCreditLine In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLines", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblDLCreditLine In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLines", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblDLCreditLineSubmission children, logged under tblDLCreditLineSubmissions.
    ''' </summary>
    Private Sub FixuptblDLCreditLineSubmissions(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblDLCreditLineSubmission In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLineSubmissions", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblDLCreditLineSubmission In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLineSubmissions", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblExpense children. An expense added while this record is tracked starts tracking
    ''' itself if it had not already.
    ''' </summary>
    Private Sub FixuptblExpenses(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblExpense In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblExpenses", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblExpense In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblExpenses", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblInternalBillingLine children, logged under tblInternalBillingLines.
    ''' </summary>
    Private Sub FixuptblInternalBillingLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblInternalBillingLine In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblInternalBillingLines", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblInternalBillingLine In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblInternalBillingLines", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblProduct children, so a product added here gets its tblVATCode set to this record.
    ''' </summary>
    Private Sub FixuptblProducts(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblProduct In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblProducts", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblProduct In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblProducts", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblResourceGroup children, logged under tblResourceGroups.
    ''' </summary>
    Private Sub FixuptblResourceGroups(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblResourceGroup In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblResourceGroups", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblResourceGroup In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceGroups", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblGroup children, logged under tblGroups.
    ''' </summary>
    Private Sub FixuptblGroups(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblGroup In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblGroup In e.OldItems

                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", item)

                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Handles tblDLInvoiceLine children, the last of the fifteen collections, logged under
    ''' tblDLInvoiceLines.
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        If IsDeserializing Then

            Exit Sub

        End If

        If e.NewItems IsNot Nothing Then

            For Each item As tblDLInvoiceLine In e.NewItems

                item.tblVATCode = Me

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    If Not item.ChangeTracker.ChangeTrackingEnabled Then

                        item.StartTracking()

                    End If

                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", item)

                End If

            Next

        End If

        If e.OldItems IsNot Nothing Then

            For Each item As tblDLInvoiceLine In e.OldItems

                ' A reference comparison decides whether to detach: a line that now belongs to
                ' another VAT code keeps that link.
                If ReferenceEquals(item.tblVATCode, Me) Then

                    item.tblVATCode = Nothing

                End If

                If Me.ChangeTracker.ChangeTrackingEnabled Then

                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", item)

                End If

            Next

        End If

    End Sub

#End Region

End Class

End Namespace
