' Holds one debit transfer record as an entity that tracks its own changes, can be bound to a UI
' and can be copied through data-contract serialization. Each property setter ignores a value
' equal to the current one, passes the old value to the ChangeTracker and raises PropertyChanged,
' which also sets the tracker's state to Modified. The bank and account-type references are kept
' in step with the Bank and AccountType keys and with each parent's tblDebitTransfers collection
' by the fixup methods. The fixups stand down while IsDeserializing is set, from the
' OnDeserializing callback until OnDeserialized.
Option Strict Off
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' IsReference makes the serializer write each object once and refer back to it, so objects
    ''' shared through the navigation properties keep their identity. The KnownType entries let the
    ''' two parent types appear in the graph.
    ''' </summary>
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblAccountType))>
    <KnownType(GetType(tblBank))>
    Public Class tblDebitTransfer
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        Private _transID As Guid
        Private _bank As Guid
        Private _accountType As Short
        Private _accountNo As Guid
        Private _transDate As Date
        Private _transValue As Decimal
        Private _narrative As String

        ''' <summary>
        ''' Every value goes through its property, so the equality checks apply. TransID always gets
        ''' a new Guid. Bank = Guid.Empty, AccountType = 0 and TransValue = 0.00 (converted to
        ''' Decimal 0) equal the field defaults, so those setters do nothing. Narrative = "" differs
        ''' from the initial Nothing, so it is recorded and raised. TransDate is not assigned and
        ''' keeps the default Date value.
        ''' </summary>
        Public Sub New()
            Me.TransID = Guid.NewGuid
            Me.Bank = Guid.Empty
            Me.AccountType = 0
            Me.AccountNo = Guid.Empty
            Me.Narrative = ""
            Me.TransValue = 0.00
        End Sub


        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _transID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Debit Transfer"
        End Function

        ''' <summary>
        ''' Names the data-bound properties and leaves out the key TransID. Each call builds a new
        ''' list, so a caller can change it without affecting later calls.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim PropertyList As List(Of String) = New List(Of String)
            PropertyList.Add("Bank")
            PropertyList.Add("AccountType")
            PropertyList.Add("AccountNo")
            PropertyList.Add("TransDate")
            PropertyList.Add("TransValue")
            PropertyList.Add("Narrative")
            Return PropertyList
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to its parent type, ignoring case: "BANK" gives
        ''' tblBank. AccountNo and any unknown name give Nothing, and a Nothing argument throws
        ''' because ToLower is called on it.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "accounttype"
                    Return GetType(tblAccountType)
                Case "bank"
                    Return GetType(tblBank)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDebitTransfers"
        End Function

        ''' <summary>
        ''' No child collections live on this type, so it reports False for any entity. The same
        ''' holds for RemoveEntityFromCollection below. Entity must not be Nothing, because GetType
        ''' is called on it.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entitytype As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entitytype As Type = Entity.GetType
            Return False
        End Function
#Region "Clone Function"
        ''' <summary>
        ''' Deep-copies by writing this object to memory and reading it back. The copy carries the
        ''' ChangeTracker and every navigation object reachable through DataMember properties.
        ''' ReadObject fires the deserialization callbacks, so fixups are skipped while the copy is
        ''' filled, and tracking is switched on once it is complete.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Result As Object
            Dim xmldcs As DataContractSerializer
            xmldcs = New DataContractSerializer(GetType(tblDebitTransfer))
            Using memStream As New IO.MemoryStream()
                'write object to stream
                xmldcs.WriteObject(memStream, Me)
                'reset stream and read back into new object
                memStream.Position = 0
                Result = xmldcs.ReadObject(memStream)
            End Using
            Return CType(Result, tblDebitTransfer)
        End Function
#End Region
#Region "Primitive Properties"

        <DataMember()>
        Public Property TransID() As Guid
            Get
                Return _transID
            End Get
            Set
                ' A key change is refused only when tracking is on and the entity is not Added. An
                ' untracked or newly added record may take any Guid.
                If Not Object.Equals(_transID, value) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Bank() As Guid
            Get
                Return _bank
            End Get
            Set
                ' The old key is recorded before the change. If an attached tblBank has a
                ' different Bank, the reference is dropped first, and FixuptblBank then removes
                ' this transfer from that bank's tblDebitTransfers. The check is skipped during
                ' loading, so deserialization never detaches a reference.
                If Not Object.Equals(_bank, value) Then
                    ChangeTracker.RecordOriginalValue("Bank", _bank)
                    If Not IsDeserializing Then
                        If tblBank IsNot Nothing AndAlso Not Object.Equals(tblBank.Bank, value) Then
                            tblBank = Nothing
                        End If
                    End If
                    _bank = value
                    OnPropertyChanged("Bank")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AccountType() As Short
            Get
                Return _accountType
            End Get
            Set
                If Not Object.Equals(_accountType, value) Then
                    ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                    If Not IsDeserializing Then
                        ' Same rule as Bank. If the attached tblAccountType has AccountType 2,
                        ' setting 3 drops the reference, while a value matching the parent's own
                        ' key leaves it attached.
                        If tblAccountType IsNot Nothing AndAlso Not Object.Equals(tblAccountType.AccountType, value) Then
                            tblAccountType = Nothing
                        End If
                    End If
                    _accountType = value
                    OnPropertyChanged("AccountType")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property AccountNo() As Guid
            Get
                Return _accountNo
            End Get
            Set
                If Not Object.Equals(_accountNo, value) Then
                    ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                    _accountNo = value
                    OnPropertyChanged("AccountNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TransDate() As Date
            Get
                Return _transDate
            End Get
            Set
                If Not Object.Equals(_transDate, value) Then
                    ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                    _transDate = value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TransValue() As Decimal
            Get
                Return _transValue
            End Get
            Set
                If Not Object.Equals(_transValue, value) Then
                    ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                    _transValue = value
                    OnPropertyChanged("TransValue")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Narrative() As String
            Get
                Return _narrative
            End Get
            Set
                ' Object.Equals treats Nothing and "" as different, so switching between them is
                ' tracked as an edit.
                If Not Object.Equals(_narrative, value) Then
                    ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    _narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property

#End Region
#Region "Navigation Properties"

        <DataMember()>
        Public Property tblAccountType() As tblAccountType
            Get
                Return _tblAccountType
            End Get
            Set
                ' Compares by reference, so an equal but separate parent instance still counts as
                ' a change. The field is set before the fixup runs, so the fixup sees the new
                ' parent and receives the old one as previousValue.
                If Not Object.ReferenceEquals(_tblAccountType, value) Then
                    Dim previousValue As tblAccountType = _tblAccountType
                    _tblAccountType = value
                    FixuptblAccountType(previousValue)
                    OnNavigationPropertyChanged("tblAccountType")
                End If
            End Set
        End Property
        Private _tblAccountType As tblAccountType

        <DataMember()>
        Public Property tblBank() As tblBank
            Get
                Return _tblBank
            End Get
            Set
                If Not Object.ReferenceEquals(_tblBank, value) Then
                    Dim previousValue As tblBank = _tblBank
                    _tblBank = value
                    FixuptblBank(previousValue)
                    OnNavigationPropertyChanged("tblBank")
                End If
            End Set
        End Property
        Private _tblBank As tblBank

#End Region
#Region "Change Tracking"

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Moves the state to Modified unless it is Added or Deleted, so a pending insert or
            ' delete keeps its state.
            If Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Navigation changes only notify; the state changes only if the fixup alters a foreign-key
        ''' property.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        ''' <summary>
        ''' NonSerialized affects field-based serializers only. The data-contract path uses the
        ''' ChangeTracker property, which is a DataMember.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access with its handler wired, so callers never get Nothing;
                ' every setter relies on this.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' Unhooks the outgoing tracker first, so only the current tracker's state changes
                ' reach HandleObjectStateChanging.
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
            ' Moving to Deleted detaches both references, and through the fixups this transfer is
            ' also taken out of its parents' collections.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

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

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' After loading, fixups work again and tracking is enabled, so a deserialized or
            ' cloned entity records later edits.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblAccountType = Nothing
            tblBank = Nothing
        End Sub

#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the link in step. This transfer is removed from the old parent's
        ''' tblDebitTransfers and added to the new parent's if missing. The parent's key is copied
        ''' into AccountType. Clearing the reference leaves AccountType unchanged.
        ''' </summary>
        Private Sub FixuptblAccountType(previousValue As tblAccountType)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDebitTransfers.Contains(Me) Then
                previousValue.tblDebitTransfers.Remove(Me)
            End If

            If tblAccountType IsNot Nothing Then
                If Not tblAccountType.tblDebitTransfers.Contains(Me) Then
                    tblAccountType.tblDebitTransfers.Add(Me)
                End If

                ' Runs through the AccountType setter; the value matches the parent's key, so that
                ' setter does not detach the parent again.
                AccountType = tblAccountType.AccountType
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' When the reference returns to the value already stored as its original, the
                ' entry is removed rather than overwritten. For example, A to B records A, and
                ' then B back to A finds A and deletes the entry, so no change remains.
                If ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is tblAccountType Then
                    ChangeTracker.OriginalValues.Remove("tblAccountType")
                Else
                    ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
                End If
                ' A newly attached parent that is not yet tracked is put under tracking too.
                If tblAccountType IsNot Nothing AndAlso Not tblAccountType.ChangeTracker.ChangeTrackingEnabled Then
                    tblAccountType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirrors FixuptblAccountType for the bank link, keyed on "tblBank" in OriginalValues.
        ''' </summary>
        Private Sub FixuptblBank(previousValue As tblBank)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDebitTransfers.Contains(Me) Then
                previousValue.tblDebitTransfers.Remove(Me)
            End If

            If tblBank IsNot Nothing Then
                If Not tblBank.tblDebitTransfers.Contains(Me) Then
                    tblBank.tblDebitTransfers.Add(Me)
                End If

                Bank = tblBank.Bank
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblBank") AndAlso ChangeTracker.OriginalValues("tblBank") Is tblBank Then
                    ChangeTracker.OriginalValues.Remove("tblBank")
                Else
                    ChangeTracker.RecordOriginalValue("tblBank", previousValue)
                End If
                If tblBank IsNot Nothing AndAlso Not tblBank.ChangeTracker.ChangeTrackingEnabled Then
                    tblBank.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
