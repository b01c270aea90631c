' Defines a bank account entity that is stored through a self-tracking change model and serialized
' with DataContractSerializer. Scalar setters record original values with the ObjectChangeTracker
' and move the tracked state to Modified. Each navigation collection hooks a CollectionChanged
' fixup handler that sets the child's tblBank back-reference and logs additions and removals. The
' bank shares its key with a tblContact in an identifying relationship: the constructor creates
' the contact, FixuptblContact copies the contact's ContactID into Bank, and the Bank setter drops
' a contact whose ID no longer matches. Deserialization callbacks suspend all fixup while the
' serializer rebuilds the graph and then switch tracking on, which Clone relies on.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer write each shared object once and restore cycles such
    ''' as bank to charge and back to bank. The KnownType list lets each related entity type appear
    ''' inside a serialized bank graph.
    ''' </summary>
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblBankCharge))>
    <KnownType(GetType(tblCheque))>
    <KnownType(GetType(tblCreditTransfer))>
    <KnownType(GetType(tblDebitTransfer))>
    <KnownType(GetType(tblInterestPaid))>
    <KnownType(GetType(tblInterestReceived))>
    <KnownType(GetType(tblPayslip))>
    <KnownType(GetType(tblReturnedReceipt))>
    <KnownType(GetType(tblParameterFinance))>
    <KnownType(GetType(tblContact))>
    Public Class tblBank
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Primary key, and also the ContactID of the attached contact. EntityKey reads this field
        ''' directly.
        ''' </summary>
        Private _bank As Guid
        Private _bankAcc As String
        Private _bankSort As String
        Private _bankAccName As String
        Private _archive As Boolean
        ''' <summary>
        ''' The child collections are created lazily by their property getters, which also attach
        ''' the fixup handler, so code should go through the properties rather than these fields.
        ''' </summary>
        Private _tblBankCharges As TrackableCollection(Of tblBankCharge)
        Private _tblCheques As TrackableCollection(Of tblCheque)
        Private _tblCreditTransfers As TrackableCollection(Of tblCreditTransfer)
        Private _tblDebitTransfers As TrackableCollection(Of tblDebitTransfer)
        Private _tblInterestPaids As TrackableCollection(Of tblInterestPaid)
        Private _tblInterestReceiveds As TrackableCollection(Of tblInterestReceived)
        Private _tblPayslips As TrackableCollection(Of tblPayslip)
        Private _tblReturnedReceipts As TrackableCollection(Of tblReturnedReceipt)
        Private _tblParameterFinances As TrackableCollection(Of tblParameterFinance)
        ''' <summary>
        ''' Principal side of the identifying relationship. FixuptblContact and the Bank setter keep
        ''' it in step with _bank.
        ''' </summary>
        Private _tblContact As tblContact
        ''' <summary>
        ''' NonSerialized only affects formatter-based serialization under Serializable.
        ''' DataContract serialization still carries the tracker through the ChangeTracker
        ''' DataMember.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker
        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. While it is set, the
        ''' fixup handlers and the Bank setter's contact check do nothing.
        ''' </summary>
        Private _isDeserializing As Boolean

#Region "Constructors"

        ''' <summary>
        ''' Assigns through the property setters rather than the fields, so each initial value
        ''' passes through change tracking and raises PropertyChanged.
        ''' </summary>
        Public Sub New()

            ' The key is set first. The Bank setter's contact check does nothing here because no
            ' contact is attached yet.
            Me.Bank() = Guid.NewGuid()
            ' Empty strings rather than Nothing, so RecordCardDsc and data bindings start from a
            ' non-null value.
            Me.BankAcc() = ""
            Me.BankSort() = ""
            Me.BankAccName() = ""

            'Create Contact
            Me.tblContact = New tblContact()
            ' Assigning tblContact on the line above already ran FixuptblContact, which pointed
            ' the contact back at this bank and copied its ContactID into Bank. Writing Bank back
            ' here keeps both sides on the same key.
            Me.tblContact.ContactID = Me.Bank()
            Me.tblContact.ContactCategory = 2048

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Display text for record cards. It is an empty string on a new instance until BankAccName
        ''' is set.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc

            Get
                Return Me.BankAccName()
            End Get
        End Property

        ''' <summary>
        ''' Returns the same key value as EntityKey.
        ''' </summary>
        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID

            Get
                Return Me.Bank()
            End Get
        End Property

        ''' <summary>
        ''' Column name of the key property, the same text that GetRecordKey returns.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName

            Get
                Return "Bank"
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Reports the Archive flag only while a contact is attached. With tblContact Nothing, for
        ''' example after ClearNavigationProperties, it returns False even when Archive is True.
        ''' </summary>
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive

            If Me.tblContact IsNot Nothing Then
                Return Me.Archive
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Goes through the Archive property, so the old value is recorded and the state becomes
        ''' Modified. If the value is unchanged, nothing happens.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive

            Me.Archive = Archive

        End Sub

        ''' <summary>
        ''' Deletion is handed to MarkAsDeleted rather than done here. When the tracker's state
        ''' moves to Deleted, HandleObjectStateChanging clears every navigation property of this
        ''' bank.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete

            Me.MarkAsDeleted()

        End Sub

        ''' <summary>
        ''' Reads the field instead of the Bank property. The two always hold the same value.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

            Return Me._bank

        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey

            Return "Bank"

        End Function

        ''' <summary>
        ''' Lists the names of the editable scalar properties; the key Bank and the navigation
        ''' properties are left out. A new list is built on each call, so callers may change it
        ''' freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim DataboundProperties As New List(Of String)

            DataboundProperties.Add("BankAcc")
            DataboundProperties.Add("BankSort")
            DataboundProperties.Add("BankAccName")

            DataboundProperties.Add("Archive")

            Return DataboundProperties

        End Function

        ''' <summary>
        ''' Maps a foreign key property name to the type of its parent entity. The name is
        ''' lower-cased first, so "Bank" and "BANK" both give tblContact. Any other name gives
        ''' Nothing, and a Nothing argument throws from ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            Select Case ForeignKeyPropertyName.ToLower()
                Case "bank"
                    Return GetType(tblContact)

                Case Else
                    Return Nothing
            End Select

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

            'Function added to override Plural Entity Name

            Return "tblBank"

        End Function

        ''' <summary>
        ''' Sends a child entity to the matching collection by its exact runtime type. A subclass,
        ''' or a tblContact, falls into Case Else and returns False without adding anything. Adding
        ''' raises CollectionChanged, so the fixup handler sets the child's tblBank and, while
        ''' tracking is on, records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Select Case Entity.GetType()
                Case GetType(tblBankCharge)
                    tblBankCharges.Add(Entity)
                Case GetType(tblCheque)
                    tblCheques.Add(Entity)
                Case GetType(tblCreditTransfer)
                    tblCreditTransfers.Add(Entity)
                Case GetType(tblDebitTransfer)
                    tblDebitTransfers.Add(Entity)
                Case GetType(tblInterestPaid)
                    tblInterestPaids.Add(Entity)
                Case GetType(tblInterestReceived)
                    tblInterestReceiveds.Add(Entity)
                Case GetType(tblPayslip)
                    tblPayslips.Add(Entity)
                Case GetType(tblReturnedReceipt)
                    tblReturnedReceipts.Add(Entity)
                Case GetType(tblParameterFinance)
                    tblParameterFinances.Add(Entity)
                Case Else
                    Return False
            End Select

            Return True

        End Function

        ''' <summary>
        ''' Works like AddEntityToCollection in reverse. It returns True as soon as the type
        ''' matches, whether or not the entity was in the collection, because the result of Remove
        ''' is not checked. An actual removal raises CollectionChanged, and the fixup handler clears
        ''' the child's tblBank if it still points here.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Select Case Entity.GetType()
                Case GetType(tblBankCharge)
                    tblBankCharges.Remove(Entity)
                Case GetType(tblCheque)
                    tblCheques.Remove(Entity)
                Case GetType(tblCreditTransfer)
                    tblCreditTransfers.Remove(Entity)
                Case GetType(tblDebitTransfer)
                    tblDebitTransfers.Remove(Entity)
                Case GetType(tblInterestPaid)
                    tblInterestPaids.Remove(Entity)
                Case GetType(tblInterestReceived)
                    tblInterestReceiveds.Remove(Entity)
                Case GetType(tblPayslip)
                    tblPayslips.Remove(Entity)
                Case GetType(tblReturnedReceipt)
                    tblReturnedReceipts.Remove(Entity)
                Case GetType(tblParameterFinance)
                    tblParameterFinances.Remove(Entity)
                Case Else
                    Return False
            End Select

            Return True

        End Function

        ''' <summary>
        ''' Makes a deep copy by a round trip through DataContractSerializer. Because the
        ''' collections and tblContact are DataMembers and the contract uses IsReference, the copy
        ''' includes every reachable related entity with shared references kept, and its change
        ''' tracker is restored from the stream.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim serializer = New DataContractSerializer(GetType(tblBank))
            Using stream = New System.IO.MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds after writing; otherwise ReadObject would start at the end of the stream
                ' and find nothing to read.
                stream.Position = 0
                ' ReadObject fires OnDeserializedMethod on the rebuilt bank, so the returned copy
                ' has tracking enabled.
                Return DirectCast(serializer.ReadObject(stream), tblBank)
            End Using

        End Function

#End Region

#Region "Primitive Properties"

        ''' <summary>
        ''' Key property. Unlike the scalar properties, it never calls RecordOriginalValue; once the
        ''' entity is tracked and no longer Added, a change is refused outright.
        ''' </summary>
        <DataMember>
        Public Property Bank() As Guid
            Get
                Return _bank
            End Get
            Set(ByVal value As Guid)
                If Not Object.Equals(_bank, value) Then
                    ' The key may change only while tracking is off or the entity is still in the
                    ' Added state.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'Bank' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' While deserializing, the serializer restores both ends of the relationship
                    ' itself, so the contact check is skipped.
                    If Not IsDeserializing Then
                        ' A contact whose ContactID differs from the new key is detached through
                        ' the tblContact setter, which also clears its back-reference. Example:
                        ' with contact ID X, setting Bank to Y drops the contact, while setting
                        ' Bank to X keeps it.
                        If Me.tblContact IsNot Nothing AndAlso Not Object.Equals(Me.tblContact.ContactID, value) Then
                            Me.tblContact = Nothing
                        End If
                    End If
                    _bank = value
                    ' Marks the entity Modified unless it is Added or Deleted, then raises
                    ' PropertyChanged.
                    OnPropertyChanged("Bank")
                End If
            End Set
        End Property

        <DataMember>
        Public Property BankAcc() As String
            Get
                Return _bankAcc
            End Get
            Set(ByVal value As String)
                ' Object.Equals compares string contents, so assigning an equal string does
                ' nothing. Nothing and an empty string count as different values.
                If Not Object.Equals(_bankAcc, value) Then
                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' keeps what the column held before this edit.
                    ChangeTracker.RecordOriginalValue("BankAcc", _bankAcc)
                    _bankAcc = value
                    OnPropertyChanged("BankAcc")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same compare, record, assign and notify steps as BankAcc.
        ''' </summary>
        <DataMember>
        Public Property BankSort() As String
            Get
                Return _bankSort
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_bankSort, value) Then
                    ChangeTracker.RecordOriginalValue("BankSort", _bankSort)
                    _bankSort = value
                    OnPropertyChanged("BankSort")
                End If
            End Set
        End Property

        ''' <summary>
        ''' BankAccName also feeds RecordCardDsc, so a change here alters the record card
        ''' description.
        ''' </summary>
        <DataMember>
        Public Property BankAccName() As String
            Get
                Return _bankAccName
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_bankAccName, value) Then
                    ChangeTracker.RecordOriginalValue("BankAccName", _bankAccName)
                    _bankAccName = value
                    OnPropertyChanged("BankAccName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Archive flag read by GetArchive and written by SetArchive. Object.Equals on the boxed
        ''' Booleans still compares their values.
        ''' </summary>
        <DataMember>
        Public Property Archive() As Boolean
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

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' The getter never returns Nothing. A missing collection is created and wired to
        ''' FixuptblBankCharges on first read, so the back-reference fixup is always attached.
        ''' </summary>
        <DataMember>
        Public Property tblBankCharges() As TrackableCollection(Of tblBankCharge)
            Get
                If _tblBankCharges Is Nothing Then
                    _tblBankCharges = New TrackableCollection(Of tblBankCharge)
                    AddHandler _tblBankCharges.CollectionChanged, AddressOf FixuptblBankCharges
                End If
                Return _tblBankCharges
            End Get
            Set(ByVal value As TrackableCollection(Of tblBankCharge))
                ' The whole collection can be replaced only while tracking is off. With tracking
                ' on, items must be added or removed one at a time so that each change is
                ' recorded.
                If Not ReferenceEquals(_tblBankCharges, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' Unhooks the old collection before the swap so it no longer drives fixup on
                    ' this bank. Items already in the new collection are not fixed up; only later
                    ' changes to it raise CollectionChanged.
                    If _tblBankCharges IsNot Nothing Then
                        RemoveHandler _tblBankCharges.CollectionChanged, AddressOf FixuptblBankCharges
                    End If
                    _tblBankCharges = value
                    If _tblBankCharges IsNot Nothing Then
                        AddHandler _tblBankCharges.CollectionChanged, AddressOf FixuptblBankCharges
                    End If
                    ' Navigation changes raise PropertyChanged without setting Modified;
                    ' relationship changes are logged by the collection fixup instead.
                    OnNavigationPropertyChanged("tblBankCharges")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the same lazy creation and replacement rules as tblBankCharges, wired to
        ''' FixuptblCheques.
        ''' </summary>
        <DataMember>
        Public Property tblCheques() As TrackableCollection(Of tblCheque)
            Get
                If _tblCheques Is Nothing Then
                    _tblCheques = New TrackableCollection(Of tblCheque)
                    AddHandler _tblCheques.CollectionChanged, AddressOf FixuptblCheques
                End If
                Return _tblCheques
            End Get
            Set(ByVal value As TrackableCollection(Of tblCheque))
                If Not ReferenceEquals(_tblCheques, value) Then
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

        ''' <summary>
        ''' Lazily created and guarded like the other collections; FixuptblCreditTransfers links
        ''' each credit transfer back to this bank.
        ''' </summary>
        <DataMember>
        Public Property tblCreditTransfers() As TrackableCollection(Of tblCreditTransfer)
            Get
                If _tblCreditTransfers Is Nothing Then
                    _tblCreditTransfers = New TrackableCollection(Of tblCreditTransfer)
                    AddHandler _tblCreditTransfers.CollectionChanged, AddressOf FixuptblCreditTransfers
                End If
                Return _tblCreditTransfers
            End Get
            Set(ByVal value As TrackableCollection(Of tblCreditTransfer))
                If Not ReferenceEquals(_tblCreditTransfers, value) Then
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

        ''' <summary>
        ''' Same getter and setter rules as tblBankCharges; changes run through
        ''' FixuptblDebitTransfers.
        ''' </summary>
        <DataMember>
        Public Property tblDebitTransfers() As TrackableCollection(Of tblDebitTransfer)
            Get
                If _tblDebitTransfers Is Nothing Then
                    _tblDebitTransfers = New TrackableCollection(Of tblDebitTransfer)
                    AddHandler _tblDebitTransfers.CollectionChanged, AddressOf FixuptblDebitTransfers
                End If
                Return _tblDebitTransfers
            End Get
            Set(ByVal value As TrackableCollection(Of tblDebitTransfer))
                If Not ReferenceEquals(_tblDebitTransfers, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblDebitTransfers IsNot Nothing Then
                        RemoveHandler _tblDebitTransfers.CollectionChanged, AddressOf FixuptblDebitTransfers
                    End If
                    _tblDebitTransfers = value
                    If _tblDebitTransfers IsNot Nothing Then
                        AddHandler _tblDebitTransfers.CollectionChanged, AddressOf FixuptblDebitTransfers
                    End If
                    OnNavigationPropertyChanged("tblDebitTransfers")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Created on first read with FixuptblInterestPaids attached; replacing it throws while
        ''' tracking is on.
        ''' </summary>
        <DataMember>
        Public Property tblInterestPaids() As TrackableCollection(Of tblInterestPaid)
            Get
                If _tblInterestPaids Is Nothing Then
                    _tblInterestPaids = New TrackableCollection(Of tblInterestPaid)
                    AddHandler _tblInterestPaids.CollectionChanged, AddressOf FixuptblInterestPaids
                End If
                Return _tblInterestPaids
            End Get
            Set(ByVal value As TrackableCollection(Of tblInterestPaid))
                If Not ReferenceEquals(_tblInterestPaids, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblInterestPaids IsNot Nothing Then
                        RemoveHandler _tblInterestPaids.CollectionChanged, AddressOf FixuptblInterestPaids
                    End If
                    _tblInterestPaids = value
                    If _tblInterestPaids IsNot Nothing Then
                        AddHandler _tblInterestPaids.CollectionChanged, AddressOf FixuptblInterestPaids
                    End If
                    OnNavigationPropertyChanged("tblInterestPaids")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the other child collections, hooked to FixuptblInterestReceiveds.
        ''' </summary>
        <DataMember>
        Public Property tblInterestReceiveds() As TrackableCollection(Of tblInterestReceived)
            Get
                If _tblInterestReceiveds Is Nothing Then
                    _tblInterestReceiveds = New TrackableCollection(Of tblInterestReceived)
                    AddHandler _tblInterestReceiveds.CollectionChanged, AddressOf FixuptblInterestReceiveds
                End If
                Return _tblInterestReceiveds
            End Get
            Set(ByVal value As TrackableCollection(Of tblInterestReceived))
                If Not ReferenceEquals(_tblInterestReceiveds, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblInterestReceiveds IsNot Nothing Then
                        RemoveHandler _tblInterestReceiveds.CollectionChanged, AddressOf FixuptblInterestReceiveds
                    End If
                    _tblInterestReceiveds = value
                    If _tblInterestReceiveds IsNot Nothing Then
                        AddHandler _tblInterestReceiveds.CollectionChanged, AddressOf FixuptblInterestReceiveds
                    End If
                    OnNavigationPropertyChanged("tblInterestReceiveds")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Payslip collection, created on demand and wired to FixuptblPayslips; it cannot be
        ''' replaced while tracking is on.
        ''' </summary>
        <DataMember>
        Public Property tblPayslips() As TrackableCollection(Of tblPayslip)
            Get
                If _tblPayslips Is Nothing Then
                    _tblPayslips = New TrackableCollection(Of tblPayslip)
                    AddHandler _tblPayslips.CollectionChanged, AddressOf FixuptblPayslips
                End If
                Return _tblPayslips
            End Get
            Set(ByVal value As TrackableCollection(Of tblPayslip))
                If Not ReferenceEquals(_tblPayslips, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPayslips IsNot Nothing Then
                        RemoveHandler _tblPayslips.CollectionChanged, AddressOf FixuptblPayslips
                    End If
                    _tblPayslips = value
                    If _tblPayslips IsNot Nothing Then
                        AddHandler _tblPayslips.CollectionChanged, AddressOf FixuptblPayslips
                    End If
                    OnNavigationPropertyChanged("tblPayslips")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same lazy creation and replacement guard, with FixuptblReturnedReceipts as the change
        ''' handler.
        ''' </summary>
        <DataMember>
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
        ''' Follows the same rules as the other collections; FixuptblParameterFinances keeps each
        ''' item's tblBank in step.
        ''' </summary>
        <DataMember>
        Public Property tblParameterFinances() As TrackableCollection(Of tblParameterFinance)
            Get
                If _tblParameterFinances Is Nothing Then
                    _tblParameterFinances = New TrackableCollection(Of tblParameterFinance)
                    AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                End If
                Return _tblParameterFinances
            End Get
            Set(ByVal value As TrackableCollection(Of tblParameterFinance))
                If Not ReferenceEquals(_tblParameterFinances, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblParameterFinances IsNot Nothing Then
                        RemoveHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    _tblParameterFinances = value
                    If _tblParameterFinances IsNot Nothing Then
                        AddHandler _tblParameterFinances.CollectionChanged, AddressOf FixuptblParameterFinances
                    End If
                    OnNavigationPropertyChanged("tblParameterFinances")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Principal end of the identifying relationship that shares the Bank key.
        ''' </summary>
        <DataMember>
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                If _tblContact IsNot value Then
                    ' Once the entity is tracked and no longer Added, only a contact with the same
                    ' ContactID as Bank may be attached. Assigning Nothing is always accepted,
                    ' which is how the Bank setter and ClearNavigationProperties detach the
                    ' contact.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added AndAlso value IsNot Nothing Then
                        If Not Object.Equals(Bank, value.ContactID) Then
                            Throw New InvalidOperationException("The principal end of an identifying relationship can only be changed when the dependent end is in the Added state.")
                        End If
                    End If
                    ' The previous contact is kept so FixuptblContact can clear its back-reference
                    ' and record it as the original value.
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Added stays Added and Deleted stays Deleted, so a pending insert or delete is not turned
        ''' into an update. Unchanged or Modified become Modified.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event only; the tracked state is left as it is.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private but implements the interface event, so listeners subscribe through
        ''' INotifyPropertyChanged.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created on first read and subscribed to HandleObjectStateChanging, so every path that
        ''' reads the tracker gets one with the delete handler attached.
        ''' </summary>
        <DataMember>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Swapping trackers moves the subscription, so a replaced tracker no longer
                ' triggers clearing of this bank's navigation properties.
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
        ''' On a change to Deleted, the bank drops all its relationships, so the children and the
        ''' contact no longer point back at a deleted bank.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Handler for another entity's ObjectStateChanging event. When that entity moves to
        ''' Deleted, this bank marks itself deleted too, so the delete cascades.
        ''' </summary>
        Friend Sub HandleCascadeDelete(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                Me.MarkAsDeleted()
            End If
        End Sub

        ''' <summary>
        ''' Protected read, private write: only the serialization callbacks below change it.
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
        ''' Runs before any member is read from the stream, so fixups stay off while the serializer
        ''' fills in both ends of each relationship.
        ''' </summary>
        <OnDeserializing>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Clears the flag first, then enables tracking. From here on, edits to a deserialized
            ' bank are recorded, and key changes are refused unless it is Added.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' The getters create empty collections when needed, so Clear never runs on Nothing.
        ''' Setting tblContact to Nothing passes the identifying check and lets FixuptblContact
        ''' clear the contact's back-reference.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblBankCharges.Clear()
            tblCheques.Clear()
            tblCreditTransfers.Clear()
            tblDebitTransfers.Clear()
            tblInterestPaids.Clear()
            tblInterestReceiveds.Clear()
            tblPayslips.Clear()
            tblReturnedReceipts.Clear()
            tblParameterFinances.Clear()
            Me.tblContact = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the contact relationship, and the key, in step after tblContact
        ''' changes.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If

            ' The old contact is unlinked only if it still points here, so a contact already moved
            ' to another bank is left alone.
            If previousValue IsNot Nothing AndAlso ReferenceEquals(previousValue.tblBank, Me) Then
                previousValue.tblBank = Nothing
            End If

            If Me.tblContact IsNot Nothing Then
                Me.tblContact.tblBank = Me
                ' The key follows the principal. While tracked and no longer Added, this
                ' assignment changes nothing, because the tblContact setter already required
                ' matching IDs; otherwise it may change Bank.
                Bank = Me.tblContact.ContactID
            End If

            ' Going back to an earlier contact cancels the change. After a change from A to B, A
            ' is recorded as the original; setting A again finds A stored, removes the entry, and
            ' leaves no pending contact change.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly attached contact joins the tracked graph so its own edits are recorded.
                If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs on every change to tblBankCharges and handles new and old items in turn, so a
        ''' replace both links the new item and unlinks the old one.
        ''' </summary>
        Private Sub FixuptblBankCharges(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblBankCharge In e.NewItems
                    ' Points the child at this bank before recording it, so the child's side of
                    ' the relationship matches the collection it sits in.
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' Untracked children start tracking so their later edits are captured
                        ' along with the parent's.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ' The string must match the navigation property name, because the tracker
                        ' records collection changes under it.
                        ChangeTracker.RecordAdditionToCollectionProperties("tblBankCharges", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblBankCharge In e.OldItems
                    ' Only a child still pointing here is cleared; one already assigned to another
                    ' bank keeps its new parent.
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblBankCharges", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup as FixuptblBankCharges, for cheques, recorded under "tblCheques".
        ''' </summary>
        Private Sub FixuptblCheques(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCheque In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCheques", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblCheque In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCheques", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Links added credit transfers to this bank and unlinks removed ones, recording both while
        ''' tracking is on.
        ''' </summary>
        Private Sub FixuptblCreditTransfers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblCreditTransfer In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblCreditTransfer In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblCreditTransfers", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same steps for debit transfers, logged under "tblDebitTransfers".
        ''' </summary>
        Private Sub FixuptblDebitTransfers(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDebitTransfer In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblDebitTransfers", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDebitTransfer In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDebitTransfers", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Keeps each interest-paid item's tblBank in step with membership in tblInterestPaids.
        ''' </summary>
        Private Sub FixuptblInterestPaids(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblInterestPaid In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblInterestPaids", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblInterestPaid In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblInterestPaids", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same fixup for received interest items, recorded under "tblInterestReceiveds".
        ''' </summary>
        Private Sub FixuptblInterestReceiveds(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblInterestReceived In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblInterestReceiveds", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblInterestReceived In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblInterestReceiveds", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Links and unlinks payslips as tblPayslips changes, starting tracking on newly added
        ''' ones.
        ''' </summary>
        Private Sub FixuptblPayslips(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblPayslip In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblPayslips", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblPayslip In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblPayslips", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for returned receipts, logged under "tblReturnedReceipts".
        ''' </summary>
        Private Sub FixuptblReturnedReceipts(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblReturnedReceipt In e.NewItems
                    item.tblBank = Me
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
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReturnedReceipts", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Fixup for tblParameterFinances. Like the other handlers, it does nothing while
        ''' IsDeserializing is True.
        ''' </summary>
        Private Sub FixuptblParameterFinances(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblParameterFinance In e.NewItems
                    item.tblBank = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblParameterFinance In e.OldItems
                    If ReferenceEquals(item.tblBank, Me) Then
                        item.tblBank = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblParameterFinances", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
