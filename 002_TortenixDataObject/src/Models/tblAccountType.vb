' Defines an account type entity with a short key, a description and a name, plus seven child
' collections (cash paid and received, cheques, credit and invoice lines, credit and debit
' transfers). Property setters report changes to a shared ObjectChangeTracker and raise
' PropertyChanged, which also moves the tracker's state to Modified. Each child collection is
' created on first read and wired to a fixup handler, so adding or removing an item sets or clears
' that item's tblAccountType link and records the change with the tracker. Deserialization
' suspends the fixups through IsDeserializing and turns tracking on once the graph is loaded. The
' METHODS region implements IObjectWithChangeTracker helpers for generic code, including
' type-based add and remove and a deep copy by serializer round trip.
Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports System.Collections.Generic

Namespace Models

    ''' <summary>
    ''' IsReference:=true makes the DataContractSerializer keep object identity, so the cycle
    ''' between this parent and each child's tblAccountType back link is written once and restored
    ''' as shared references. The KnownType list lets the serializer accept instances of the seven
    ''' child types inside the navigation collections.
    ''' </summary>
    <Serializable(),  _
     DataContract(IsReference:=true),  _
     KnownType(GetType(tblCashPaid)),  _
     KnownType(GetType(tblCashReceived)),  _
     KnownType(GetType(tblCheque)),  _
     KnownType(GetType(tblCLCreditLine)),  _
     KnownType(GetType(tblCLInvoiceLine)),  _
     KnownType(GetType(tblCreditTransfer)),  _
     KnownType(GetType(tblDebitTransfer))>  _
    Public Class tblAccountType
        Inherits Object
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region " Primitive Properties "

        ''' <summary>
        ''' AccountType is treated as the key: it can change freely before tracking starts or while
        ''' the tracker state is Added. Once the object is tracked in any other state, a change
        ''' throws.
        ''' </summary>
        <DataMember()>  _
        Public Property AccountType() As Short
            Get
                Return Me._accountType
            End Get
            Set
                ' Object.Equals compares the boxed Short values, so assigning the current value
                ' (for example 3 over 3) skips the key check, the state change and the event.
                If Not Object.Equals(Me._accountType, value) Then
                    ' Example: a tracked row in state Unchanged with AccountType 3, given 4,
                    ' throws here before the field is touched. The same row in state Added takes
                    ' the new value. Unlike the other scalar properties, no original value is
                    ' recorded for the key.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso (Me.ChangeTracker.State <> ObjectState.Added)) Then
                        Throw New InvalidOperationException("The property 'AccountType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._accountType = value
                    Me.OnPropertyChanged("AccountType")
                End If
            End Set
        End Property
        Private _accountType As Short

        ''' <summary>
        ''' The change is only recorded when the text actually differs. Object.Equals treats two
        ''' Nothing values as equal, and compares strings by value, so re-assigning equal text does
        ''' nothing.
        ''' </summary>
        <DataMember()>  _
        Public Property AccountDsc() As String
            Get
                Return Me._accountDsc
            End Get
            Set
                If Not Object.Equals(Me._accountDsc, value) Then
                    ' The original value is recorded before the field is overwritten, so the
                    ' tracker receives the pre-change text. Swapping these two lines would record
                    ' the new value as the original.
                    Me.ChangeTracker.RecordOriginalValue("AccountDsc", Me._accountDsc)
                    Me._accountDsc = value
                    Me.OnPropertyChanged("AccountDsc")
                End If
            End Set
        End Property
        Private _accountDsc As String

        ''' <summary>
        ''' This follows the same record-then-assign-then-notify order as AccountDsc. The tracker is
        ''' given the property name as a string, so a rename must update the string literals too.
        ''' </summary>
        <DataMember()>  _
        Public Property AccountName() As String
            Get
                Return Me._accountName
            End Get
            Set
                If Not Object.Equals(Me._accountName, value) Then
                    Me.ChangeTracker.RecordOriginalValue("AccountName", Me._accountName)
                    Me._accountName = value
                    Me.OnPropertyChanged("AccountName")
                End If
            End Set
        End Property
        Private _accountName As String

        #End Region

        #Region " Navigation Properties "

        ''' <summary>
        ''' Every navigation collection below follows one pattern. The getter creates the collection
        ''' lazily and hooks its matching Fixup handler. The setter swaps whole collections only
        ''' while tracking is off, and it moves the handler to the new collection.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCashPaids() As TrackableCollection(Of tblCashPaid)
            Get
                ' Lazy creation means reading the property never returns Nothing, and every
                ' collection made here is already hooked to FixuptblCashPaids.
                If (Me._tblCashPaids Is Nothing) Then
                    Me._tblCashPaids = New TrackableCollection(Of tblCashPaid)
                    AddHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                End If
                Return Me._tblCashPaids
            End Get
            Set
                ' The check is by reference: assigning the same collection instance again does
                ' nothing, even if its contents differ.
                If Not Object.ReferenceEquals(Me._tblCashPaids, value) Then
                    ' Replacing the collection while tracking is on would bypass the per-item
                    ' addition and removal records, so it is refused. Callers must change contents
                    ' through Add and Remove instead.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is unhooked from the old collection so that later edits to a
                    ' discarded collection no longer rewrite child links or reach this object's
                    ' tracker.
                    If (Me._tblCashPaids IsNot Nothing) Then
                        RemoveHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                    End If
                    Me._tblCashPaids = value
                    ' Assigning Nothing is allowed here. The next read of the getter then creates
                    ' a fresh empty collection.
                    If (Me._tblCashPaids IsNot Nothing) Then
                        AddHandler Me._tblCashPaids.CollectionChanged, AddressOf Me.FixuptblCashPaids
                    End If
                    ' Navigation changes raise PropertyChanged through
                    ' OnNavigationPropertyChanged, which leaves the tracker state alone.
                    Me.OnNavigationPropertyChanged("tblCashPaids")
                End If
            End Set
        End Property
        Private _tblCashPaids As TrackableCollection(Of tblCashPaid)

        ''' <summary>
        ''' This is the same lazy-create and guarded-replace pattern, paired with
        ''' FixuptblCashReceiveds.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCashReceiveds() As TrackableCollection(Of tblCashReceived)
            Get
                If (Me._tblCashReceiveds Is Nothing) Then
                    Me._tblCashReceiveds = New TrackableCollection(Of tblCashReceived)
                    AddHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                End If
                Return Me._tblCashReceiveds
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCashReceiveds, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblCashReceiveds IsNot Nothing) Then
                        RemoveHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                    End If
                    Me._tblCashReceiveds = value
                    If (Me._tblCashReceiveds IsNot Nothing) Then
                        AddHandler Me._tblCashReceiveds.CollectionChanged, AddressOf Me.FixuptblCashReceiveds
                    End If
                    Me.OnNavigationPropertyChanged("tblCashReceiveds")
                End If
            End Set
        End Property
        Private _tblCashReceiveds As TrackableCollection(Of tblCashReceived)

        ''' <summary>
        ''' This is the same pattern, paired with FixuptblCheques.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCheques() As TrackableCollection(Of tblCheque)
            Get
                If (Me._tblCheques Is Nothing) Then
                    Me._tblCheques = New TrackableCollection(Of tblCheque)
                    AddHandler Me._tblCheques.CollectionChanged, AddressOf Me.FixuptblCheques
                End If
                Return Me._tblCheques
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCheques, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblCheques IsNot Nothing) Then
                        RemoveHandler Me._tblCheques.CollectionChanged, AddressOf Me.FixuptblCheques
                    End If
                    Me._tblCheques = value
                    If (Me._tblCheques IsNot Nothing) Then
                        AddHandler Me._tblCheques.CollectionChanged, AddressOf Me.FixuptblCheques
                    End If
                    Me.OnNavigationPropertyChanged("tblCheques")
                End If
            End Set
        End Property
        Private _tblCheques As TrackableCollection(Of tblCheque)

        ''' <summary>
        ''' This is the same pattern, paired with FixuptblCLCreditLines.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCLCreditLines() As TrackableCollection(Of tblCLCreditLine)
            Get
                If (Me._tblCLCreditLines Is Nothing) Then
                    Me._tblCLCreditLines = New TrackableCollection(Of tblCLCreditLine)
                    AddHandler Me._tblCLCreditLines.CollectionChanged, AddressOf Me.FixuptblCLCreditLines
                End If
                Return Me._tblCLCreditLines
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCLCreditLines, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblCLCreditLines IsNot Nothing) Then
                        RemoveHandler Me._tblCLCreditLines.CollectionChanged, AddressOf Me.FixuptblCLCreditLines
                    End If
                    Me._tblCLCreditLines = value
                    If (Me._tblCLCreditLines IsNot Nothing) Then
                        AddHandler Me._tblCLCreditLines.CollectionChanged, AddressOf Me.FixuptblCLCreditLines
                    End If
                    Me.OnNavigationPropertyChanged("tblCLCreditLines")
                End If
            End Set
        End Property
        Private _tblCLCreditLines As TrackableCollection(Of tblCLCreditLine)

        ''' <summary>
        ''' This is the same pattern, paired with FixuptblCLInvoiceLines.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCLInvoiceLines() As TrackableCollection(Of tblCLInvoiceLine)
            Get
                If (Me._tblCLInvoiceLines Is Nothing) Then
                    Me._tblCLInvoiceLines = New TrackableCollection(Of tblCLInvoiceLine)
                    AddHandler Me._tblCLInvoiceLines.CollectionChanged, AddressOf Me.FixuptblCLInvoiceLines
                End If
                Return Me._tblCLInvoiceLines
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCLInvoiceLines, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblCLInvoiceLines IsNot Nothing) Then
                        RemoveHandler Me._tblCLInvoiceLines.CollectionChanged, AddressOf Me.FixuptblCLInvoiceLines
                    End If
                    Me._tblCLInvoiceLines = value
                    If (Me._tblCLInvoiceLines IsNot Nothing) Then
                        AddHandler Me._tblCLInvoiceLines.CollectionChanged, AddressOf Me.FixuptblCLInvoiceLines
                    End If
                    Me.OnNavigationPropertyChanged("tblCLInvoiceLines")
                End If
            End Set
        End Property
        Private _tblCLInvoiceLines As TrackableCollection(Of tblCLInvoiceLine)

        ''' <summary>
        ''' This is the same pattern, paired with FixuptblCreditTransfers.
        ''' </summary>
        <DataMember()>  _
        Public Property tblCreditTransfers() As TrackableCollection(Of tblCreditTransfer)
            Get
                If (Me._tblCreditTransfers Is Nothing) Then
                    Me._tblCreditTransfers = New TrackableCollection(Of tblCreditTransfer)
                    AddHandler Me._tblCreditTransfers.CollectionChanged, AddressOf Me.FixuptblCreditTransfers
                End If
                Return Me._tblCreditTransfers
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblCreditTransfers, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblCreditTransfers IsNot Nothing) Then
                        RemoveHandler Me._tblCreditTransfers.CollectionChanged, AddressOf Me.FixuptblCreditTransfers
                    End If
                    Me._tblCreditTransfers = value
                    If (Me._tblCreditTransfers IsNot Nothing) Then
                        AddHandler Me._tblCreditTransfers.CollectionChanged, AddressOf Me.FixuptblCreditTransfers
                    End If
                    Me.OnNavigationPropertyChanged("tblCreditTransfers")
                End If
            End Set
        End Property
        Private _tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)

        ''' <summary>
        ''' This is the same pattern, paired with FixuptblDebitTransfers.
        ''' </summary>
        <DataMember()>  _
        Public Property tblDebitTransfers() As TrackableCollection(Of tblDebitTransfer)
            Get
                If (Me._tblDebitTransfers Is Nothing) Then
                    Me._tblDebitTransfers = New TrackableCollection(Of tblDebitTransfer)
                    AddHandler Me._tblDebitTransfers.CollectionChanged, AddressOf Me.FixuptblDebitTransfers
                End If
                Return Me._tblDebitTransfers
            End Get
            Set
                If Not Object.ReferenceEquals(Me._tblDebitTransfers, value) Then
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If (Me._tblDebitTransfers IsNot Nothing) Then
                        RemoveHandler Me._tblDebitTransfers.CollectionChanged, AddressOf Me.FixuptblDebitTransfers
                    End If
                    Me._tblDebitTransfers = value
                    If (Me._tblDebitTransfers IsNot Nothing) Then
                        AddHandler Me._tblDebitTransfers.CollectionChanged, AddressOf Me.FixuptblDebitTransfers
                    End If
                    Me.OnNavigationPropertyChanged("tblDebitTransfers")
                End If
            End Set
        End Property
        Private _tblDebitTransfers As TrackableCollection(Of tblDebitTransfer)

        #End Region


        #Region " ChangeTracking "

        #Region " INotifyPropertyChanged "

        ''' <summary>
        ''' Scalar setters call this after storing the new value. It marks the object Modified and
        ''' then notifies listeners.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' The Added and Deleted states are kept as they are. An unsaved new row must stay
            ' Added to be inserted, and a deleted row must stay Deleted. Any other state,
            ' including Unchanged, becomes Modified. The assignment is made whether or not
            ' ChangeTrackingEnabled is set.
            If Not (Me.ChangeTracker.State = ObjectState.Added) AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' This raises only the notification, so adding a child or swapping a collection does not
        ''' mark this object Modified by itself.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private and reached through the INotifyPropertyChanged interface, so
        ''' listeners must subscribe through that interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        #End Region

        ''' <summary>
        ''' NonSerialized applies to formatters that use the Serializable attribute. The
        ''' DataContractSerializer reaches the tracker through the DataMember property below instead
        ''' of this field.
        ''' </summary>
        <NonSerialized()>  _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' The getter never returns Nothing, because it creates a tracker on first use. Either
        ''' path, lazy creation or assignment, hooks HandleObjectStateChanging, so every tracker
        ''' attached to this object can trigger the delete cleanup.
        ''' </summary>
        <DataMember()>  _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (Me._changeTracker Is Nothing) Then
                    Me._changeTracker = New ObjectChangeTracker
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            Set
                ' Unhooking the old tracker stops a tracker that is no longer attached from
                ' clearing this object's collections when its state changes to Deleted.
                If (Me._changeTracker IsNot Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
                Me._changeTracker = value
                If (Me._changeTracker IsNot Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' This runs when the tracker announces a state change, before the new state applies. A
        ''' move to Deleted empties every child collection, so the fixup handlers detach the
        ''' children from a row being deleted. Other states need no cleanup.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)

            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties
            End If
        End Sub

        ''' <summary>
        ''' True only between OnDeserializingMethod and OnDeserializedMethod. The fixup handlers
        ''' test it to skip link and tracker updates while the serializer refills the collections.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set
                Me._isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' The serializer calls this before any member is set, so any CollectionChanged raised
        ''' while the collections are filled from the stream is ignored. The links arrive already
        ''' correct from the serialized graph.
        ''' </summary>
        <OnDeserializing()>  _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = true
        End Sub

        ''' <summary>
        ''' The serializer calls this after the object's members are populated. Clearing the flag
        ''' first means later collection edits go through the full fixup logic again.
        ''' </summary>
        <OnDeserialized()>  _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = false
            ' Tracking is switched on after loading, so a deserialized object (including the
            ' result of Clone) starts out tracked. Key changes then throw unless the restored
            ' state is Added, and collections can no longer be replaced through the setters.
            Me.ChangeTracker.ChangeTrackingEnabled = true
        End Sub

        ''' <summary>
        ''' Each collection is reached through its getter, so collections not yet created are
        ''' created empty and then cleared. What Clear reports to the fixup handlers depends on
        ''' TrackableCollection.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblCashPaids.Clear
            Me.tblCashReceiveds.Clear
            Me.tblCheques.Clear
            Me.tblCLCreditLines.Clear
            Me.tblCLInvoiceLines.Clear
            Me.tblCreditTransfers.Clear
            Me.tblDebitTransfers.Clear
        End Sub

        ''' <summary>
        ''' This keeps both sides of the relationship and the tracker in step. Every handler below
        ''' follows it, differing only in item type and in the property name passed to the tracker.
        ''' A Replace event carries both NewItems and OldItems, so both loops run for it.
        ''' </summary>
        Private Sub FixuptblCashPaids(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            ' During deserialization the links and tracker records come from the stream, so
            ' rewriting them here would duplicate or corrupt them.
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCashPaid In e.NewItems
                    ' The back link on the child is set for every new item, whether or not
                    ' tracking is on, so the child points to this parent as soon as it is added.
                    item.tblAccountType = Me
                    ' Recording happens only when the parent is tracked. An untracked child is put
                    ' under tracking first, so that it and the parent's record of the addition
                    ' agree.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCashPaids", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCashPaid In e.OldItems
                    ' The child's link is cleared only if it still points to this object. A child
                    ' already re-linked to another account type keeps that new parent.
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    ' Removals are recorded under the same property name string as additions. The
                    ' name must match the property for the tracker to pair them.
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCashPaids", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblCashReceived items, and
        ''' records under "tblCashReceiveds".
        ''' </summary>
        Private Sub FixuptblCashReceiveds(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCashReceived In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCashReceiveds", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCashReceived In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCashReceiveds", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblCheque items, and records
        ''' under "tblCheques".
        ''' </summary>
        Private Sub FixuptblCheques(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCheque In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCheques", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCheque In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCheques", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblCLCreditLine items, and
        ''' records under "tblCLCreditLines".
        ''' </summary>
        Private Sub FixuptblCLCreditLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCLCreditLine In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCLCreditLine In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLCreditLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblCLInvoiceLine items, and
        ''' records under "tblCLInvoiceLines".
        ''' </summary>
        Private Sub FixuptblCLInvoiceLines(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCLInvoiceLine In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCLInvoiceLines", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCLInvoiceLine In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCLInvoiceLines", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblCreditTransfer items, and
        ''' records under "tblCreditTransfers".
        ''' </summary>
        Private Sub FixuptblCreditTransfers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblCreditTransfer In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblCreditTransfer In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This handler works the same way as FixuptblCashPaids, for tblDebitTransfer items, and
        ''' records under "tblDebitTransfers".
        ''' </summary>
        Private Sub FixuptblDebitTransfers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If Me.IsDeserializing Then
                Return
            End If
            If (Not (e.NewItems) Is Nothing) Then
                For Each item As tblDebitTransfer In e.NewItems
                    item.tblAccountType = Me
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        If Not (item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblDebitTransfers", item)
                    End If
                Next
            End If
            If (Not (e.OldItems) Is Nothing) Then
                For Each item As tblDebitTransfer In e.OldItems
                    If ReferenceEquals(item.tblAccountType, Me) Then
                        item.tblAccountType = CType(Nothing,tblAccountType)
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblDebitTransfers", item)
                    End If
                Next
            End If
        End Sub

        #End Region


        #Region " METHODS "

    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey

        Return System.Guid.Empty

    End Function

    ''' <summary>
    ''' This returns a fixed label for the type rather than a value taken from this instance, so
    ''' every tblAccountType gives the same text.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

        Return "Account Type"

    End Function

    ''' <summary>
    ''' A new list is built on each call, so callers may change it freely. Only AccountDsc and
    ''' AccountName are listed. The key AccountType and the navigation collections are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

        'Get Databound Properties
        Dim _Properties As List(Of String) =
                            New List(Of String)

        _Properties.Add("AccountDsc")
        _Properties.Add("AccountName")

        Return _Properties

    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) _
                                                                    As System.Type _
        Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower

        End Select

        Return Nothing

    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

        Return ""

    End Function

    ''' <summary>
    ''' This routes a child entity to its collection by its exact runtime type, and it returns True
    ''' if one of the seven types matched. A Nothing entity throws at GetType.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean _
        Implements IObjectWithChangeTracker.AddEntityToCollection

        ' The match uses Is on Type objects, so only the exact class counts. An instance of a
        ' subclass of tblCheque, for example, matches no branch and returns False.
        Dim _ObjectType As Type = Entity.GetType

        If _ObjectType Is GetType(tblCashPaid) Then
            ' Adding through the collection raises CollectionChanged. FixuptblCashPaids then links
            ' the child to this object and, when tracking is on, records the addition.
            Me.tblCashPaids.Add(CType(Entity, tblCashPaid))
            Return True
        End If

        If _ObjectType Is GetType(tblCashReceived) Then
            Me.tblCashReceiveds.Add(CType(Entity, tblCashReceived))
            Return True
        End If

        If _ObjectType Is GetType(tblCheque) Then
            Me.tblCheques.Add(CType(Entity, tblCheque))
            Return True
        End If

        If _ObjectType Is GetType(tblCLCreditLine) Then
            Me.tblCLCreditLines.Add(CType(Entity, tblCLCreditLine))
            Return True
        End If

        If _ObjectType Is GetType(tblCLInvoiceLine) Then
            Me.tblCLInvoiceLines.Add(CType(Entity, tblCLInvoiceLine))
            Return True
        End If

        If _ObjectType Is GetType(tblCreditTransfer) Then
            Me.tblCreditTransfers.Add(CType(Entity, tblCreditTransfer))
            Return True
        End If

        If _ObjectType Is GetType(tblDebitTransfer) Then
            Me.tblDebitTransfers.Add(CType(Entity, tblDebitTransfer))
            Return True
        End If

        ' This is reached only when the entity is none of the seven child types. Nothing is
        ' changed in that case.
        Return False

    End Function

    ''' <summary>
    ''' This mirrors AddEntityToCollection, using the same exact-type dispatch. Removal raises the
    ''' fixup handler, which clears the child's link when it points here and records the removal.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean _
        Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Dim _ObjectType As Type = Entity.GetType

        If _ObjectType Is GetType(tblCashPaid) Then
            ' The Boolean from Remove is not checked, so True here means the type matched, even if
            ' the entity was not in the collection.
            Me.tblCashPaids.Remove(CType(Entity, tblCashPaid))
            Return True
        End If

        If _ObjectType Is GetType(tblCashReceived) Then
            Me.tblCashReceiveds.Remove(CType(Entity, tblCashReceived))
            Return True
        End If

        If _ObjectType Is GetType(tblCheque) Then
            Me.tblCheques.Remove(CType(Entity, tblCheque))
            Return True
        End If

        If _ObjectType Is GetType(tblCLCreditLine) Then
            Me.tblCLCreditLines.Remove(CType(Entity, tblCLCreditLine))
            Return True
        End If

        If _ObjectType Is GetType(tblCLInvoiceLine) Then
            Me.tblCLInvoiceLines.Remove(CType(Entity, tblCLInvoiceLine))
            Return True
        End If

        If _ObjectType Is GetType(tblCreditTransfer) Then
            Me.tblCreditTransfers.Remove(CType(Entity, tblCreditTransfer))
            Return True
        End If

        If _ObjectType Is GetType(tblDebitTransfer) Then
            Me.tblDebitTransfers.Remove(CType(Entity, tblDebitTransfer))
            Return True
        End If

        ' False means the entity's type matched none of the child collections. No collection was
        ' touched.
        Return False

    End Function

    ''' <summary>
    ''' The copy is made by a DataContractSerializer round trip through memory. It covers every
    ''' DataMember, including the tracker and the child collections, with shared references kept
    ''' because of IsReference. The result is a separate object graph, and OnDeserializedMethod
    ''' leaves its tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker _
        Implements IObjectWithChangeTracker.Clone

        Dim _Serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblAccountType))
        Using _MemoryStream As New System.IO.MemoryStream
            _Serializer.WriteObject(_MemoryStream, Me)
            ' WriteObject leaves the stream positioned at its end. Rewinding to 0 is required, or
            ' ReadObject would start with no data to read.
            _MemoryStream.Position = 0
            ' The cast is safe for the serializer's output because the serializer was built for
            ' GetType(tblAccountType). The Using block disposes the stream after ReadObject
            ' returns.
            Return CType(_Serializer.ReadObject(_MemoryStream), tblAccountType)
        End Using

    End Function

        #End Region

    End Class

End Namespace
