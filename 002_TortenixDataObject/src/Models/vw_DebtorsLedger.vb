' Holds one debtors-ledger transaction line as a serializable data-contract entity whose property
' setters feed an ObjectChangeTracker and raise PropertyChanged. Each primitive setter compares
' old and new values with Object.Equals. On a change it records the old value under the property
' name, stores the new one and calls OnPropertyChanged, which marks the entity Modified unless it
' is Added or Deleted. The tracker is created lazily on first access and wired to
' HandleObjectStateChanging, so the first setter that runs brings it into being. Deserialization
' callbacks toggle IsDeserializing and re-enable tracking. Clone round-trips the object through
' DataContractSerializer, and Credit, Debit and OutStanding derive amounts from TransValue and
' PaidValue.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so an instance reached
''' twice in one graph is written once and restored as one shared reference.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
Public Class vw_DebtorsLedger
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Each assignment goes through its setter, so the tracking logic runs during construction.
    ''' Values equal to the field default (0, Guid.Empty, Nothing) fail the Equals check and record
    ''' nothing. Status and Narrative ("" versus Nothing) and TransDate do differ, so they record an
    ''' original value and call OnPropertyChanged. A new instance can therefore already report
    ''' Modified, depending on the tracker's starting state. TransLineID, DocumentNo, Debtor,
    ''' IncludeInAllocation, LastLetterDate and LastLetterNo are not set here and keep their
    ''' defaults.
    ''' </summary>
    Public Sub New()
        TransType = 0
        TransId = Guid.Empty
        TransLineNo = 0
        PaidValue = 0D
        TransValue = 0D
        Bank = Nothing
        TransDate = DateTime.Now
        BillingType = Nothing
        BillingPeriodYear = 0
        BillingPeriod = Guid.Empty
        Age = 0
        Status = ""
        Narrative = ""
        DueDate = Nothing
        ReceiptType = 0
        ' TransDate is assigned a second time; if the clock has moved since the first assignment,
        ' the value differs and another original value is recorded.
        TransDate = DateTime.Now
    End Sub

#Region "Primitive Properties"

    ''' <summary>
    ''' Every property in this region follows the same pattern, and the setter is skipped entirely
    ''' when the value is unchanged, so repeated assignment of the same value neither dirties the
    ''' entity nor raises PropertyChanged.
    ''' </summary>
    <DataMember()>
    Public Property TransId As Guid
        Get
            Return _transId
        End Get
        Set(value As Guid)
            If Not [Object].Equals(_transId, value) Then
                ' The old value is recorded before the field is overwritten; swapping these two
                ' lines would record the new value as the original.
                ChangeTracker.RecordOriginalValue("TransId", _transId)
                _transId = value
                OnPropertyChanged("TransId")
            End If
        End Set
    End Property
    Private _transId As Guid

    <DataMember()>
    Public Property TransLineID As Guid
        Get
            Return _transLineID
        End Get
        Set(value As Guid)
            If Not [Object].Equals(_transLineID, value) Then
                ChangeTracker.RecordOriginalValue("TransLineID", _transLineID)
                _transLineID = value
                OnPropertyChanged("TransLineID")
            End If
        End Set
    End Property
    Private _transLineID As Guid

    <DataMember()>
    Public Property TransLineNo As Integer
        Get
            Return _transLineNo
        End Get
        Set(value As Integer)
            If Not [Object].Equals(_transLineNo, value) Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Integer

    <DataMember()>
    Public Property TransType As Integer
        Get
            Return _transType
        End Get
        Set(value As Integer)
            If Not [Object].Equals(_transType, value) Then
                ChangeTracker.RecordOriginalValue("TransType", _transType)
                _transType = value
                OnPropertyChanged("TransType")
            End If
        End Set
    End Property
    Private _transType As Integer

    <DataMember()>
    Public Property DocumentNo As Integer
        Get
            Return _documentNo
        End Get
        Set(value As Integer)
            If Not [Object].Equals(_documentNo, value) Then
                ChangeTracker.RecordOriginalValue("DocumentNo", _documentNo)
                _documentNo = value
                OnPropertyChanged("DocumentNo")
            End If
        End Set
    End Property
    Private _documentNo As Integer

    <DataMember()>
    Public Property TransDate As Date
        Get
            Return _transDate
        End Get
        Set(value As Date)
            If Not [Object].Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As Date

    <DataMember()>
    Public Property TransValue As Nullable(Of Decimal)
        Get
            Return _transValue
        End Get
        Set(value As Nullable(Of Decimal))
            ' For nullable values Object.Equals compares the boxed forms. Nothing against Nothing
            ' counts as equal and is skipped, while Nothing against 0D counts as a change.
            If Not [Object].Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As Nullable(Of Decimal)

    <DataMember()>
    Public Property DueDate As Nullable(Of Date)
        Get
            Return _dueDate
        End Get
        Set(value As Nullable(Of Date))
            If Not [Object].Equals(_dueDate, value) Then
                ChangeTracker.RecordOriginalValue("DueDate", _dueDate)
                _dueDate = value
                OnPropertyChanged("DueDate")
            End If
        End Set
    End Property
    Private _dueDate As Nullable(Of Date)

    <DataMember()>
    Public Property Status As String
        Get
            Return _status
        End Get
        Set(value As String)
            ' Object.Equals on strings compares contents ordinally, so "open" to "Open" is a
            ' change, whereas assigning an equal string from another instance is not.
            If Not [Object].Equals(_status, value) Then
                ChangeTracker.RecordOriginalValue("Status", _status)
                _status = value
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As String

    <DataMember()>
    Public Property Narrative As String
        Get
            Return _narrative
        End Get
        Set(value As String)
            If Not [Object].Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()>
    Public Property BillingType As Nullable(Of Guid)
        Get
            Return _billingType
        End Get
        Set(value As Nullable(Of Guid))
            If Not [Object].Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Nullable(Of Guid)

    <DataMember()>
    Public Property BillingPeriodYear As Nullable(Of Integer)
        Get
            Return _billingPeriodYear
        End Get
        Set(value As Nullable(Of Integer))
            If Not [Object].Equals(_billingPeriodYear, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriodYear", _billingPeriodYear)
                _billingPeriodYear = value
                OnPropertyChanged("BillingPeriodYear")
            End If
        End Set
    End Property
    Private _billingPeriodYear As Nullable(Of Integer)

    <DataMember()>
    Public Property Age As Nullable(Of Integer)
        Get
            Return _age
        End Get
        Set(value As Nullable(Of Integer))
            If Not [Object].Equals(_age, value) Then
                ChangeTracker.RecordOriginalValue("Age", _age)
                _age = value
                OnPropertyChanged("Age")
            End If
        End Set
    End Property
    Private _age As Nullable(Of Integer)

    <DataMember()>
    Public Property PaidValue As Nullable(Of Decimal)
        Get
            Return _paidValue
        End Get
        Set(value As Nullable(Of Decimal))
            If Not [Object].Equals(_paidValue, value) Then
                ChangeTracker.RecordOriginalValue("PaidValue", _paidValue)
                _paidValue = value
                OnPropertyChanged("PaidValue")
            End If
        End Set
    End Property
    Private _paidValue As Nullable(Of Decimal)

    <DataMember()>
    Public Property Bank As Nullable(Of Integer)
        Get
            Return _bank
        End Get
        Set(value As Nullable(Of Integer))
            If Not [Object].Equals(_bank, value) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                _bank = value
                OnPropertyChanged("Bank")
            End If
        End Set
    End Property
    Private _bank As Nullable(Of Integer)

    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _debtor
        End Get
        Set(value As Guid)
            If Not [Object].Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid

    <DataMember()>
    Public Property ReceiptType As Integer
        Get
            Return _receiptType
        End Get
        Set(value As Integer)
            If Not [Object].Equals(_receiptType, value) Then
                ChangeTracker.RecordOriginalValue("ReceiptType", _receiptType)
                _receiptType = value
                OnPropertyChanged("ReceiptType")
            End If
        End Set
    End Property
    Private _receiptType As Integer

    <DataMember()>
    Public Property BillingPeriod As Nullable(Of Guid)
        Get
            Return _billingPeriod
        End Get
        Set(value As Nullable(Of Guid))
            If Not [Object].Equals(_billingPeriod, value) Then
                ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                _billingPeriod = value
                OnPropertyChanged("BillingPeriod")
            End If
        End Set
    End Property
    Private _billingPeriod As Nullable(Of Guid)

    <DataMember()>
    Public Property IncludeInAllocation As Nullable(Of Boolean)
        Get
            Return _includeInAllocation
        End Get
        Set(value As Nullable(Of Boolean))
            If Not [Object].Equals(_includeInAllocation, value) Then
                ChangeTracker.RecordOriginalValue("IncludeInAllocation", _includeInAllocation)
                _includeInAllocation = value
                OnPropertyChanged("IncludeInAllocation")
            End If
        End Set
    End Property
    Private _includeInAllocation As Nullable(Of Boolean)

    <DataMember()>
    Public Property LastLetterDate As Nullable(Of Date)
        Get
            Return _lastLetterDate
        End Get
        Set(value As Nullable(Of Date))
            If Not [Object].Equals(_lastLetterDate, value) Then
                ChangeTracker.RecordOriginalValue("LastLetterDate", _lastLetterDate)
                _lastLetterDate = value
                OnPropertyChanged("LastLetterDate")
            End If
        End Set
    End Property
    Private _lastLetterDate As Nullable(Of Date)

    <DataMember()>
    Public Property LastLetterNo As Nullable(Of Integer)
        Get
            Return _lastLetterNo
        End Get
        Set(value As Nullable(Of Integer))
            If Not [Object].Equals(_lastLetterNo, value) Then
                ChangeTracker.RecordOriginalValue("LastLetterNo", _lastLetterNo)
                _lastLetterNo = value
                OnPropertyChanged("LastLetterNo")
            End If
        End Set
    End Property
    Private _lastLetterNo As Nullable(Of Integer)

#End Region

#Region "INotifyPropertyChanged"

    ''' <summary>
    ''' Reading ChangeTracker here creates the tracker if needed. Added and Deleted are left alone
    ''' so a pending insert or delete is not downgraded to an update. The event is raised whatever
    ''' the state.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Unlike OnPropertyChanged, this leaves the tracker state untouched, so navigation changes
    ''' notify listeners without marking the entity Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and exposed only through the interface, so subscribers must hold the
    ''' object as INotifyPropertyChanged to attach a handler.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' The setter detaches the handler from the outgoing tracker before attaching it to the
    ''' incoming one, so a replaced tracker no longer triggers this entity. Assigning Nothing leaves
    ''' the field empty, and the next read builds a fresh tracker.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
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
    ''' NonSerialized only affects formatters that honour the Serializable attribute; data contract
    ''' serialization still carries the tracker through the DataMember property above.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Fires while the tracker is changing state; only a move to Deleted triggers clearing.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' Empty here, so deletion clears nothing unless a derived class overrides it.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region

#Region "Serialization & Deserialization"

    ''' <summary>
    ''' Runs before any member is populated; the setters shown do not read this flag, which is
    ''' exposed to derived classes through the protected property.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' If no tracker was in the stream, this read creates one through the lazy getter before
        ' enabling tracking.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(ByVal value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

#End Region

#Region "IObjectWithChangeTracker"

    ''' <summary>
    ''' Reads the backing field directly, so asking for the key does not create a tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _transId
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Twelve names are returned. The identifying and header fields (TransId, TransLineID,
    ''' TransLineNo, TransType, DocumentNo, TransDate, Status, Debtor, ReceiptType) are not
    ''' included.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("TransValue")
        properties.Add("DueDate")
        properties.Add("Narrative")
        properties.Add("BillingType")
        properties.Add("BillingPeriodYear")
        properties.Add("Age")
        properties.Add("PaidValue")
        properties.Add("Bank")
        properties.Add("BillingPeriod")
        properties.Add("IncludeInAllocation")
        properties.Add("LastLetterDate")
        properties.Add("LastLetterNo")
        Return properties
    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The lowered name is never used, and Nothing is returned for every input. A Nothing
        ' argument throws at ToLower before the return.
        Dim propertyName As String = ForeignKeyPropertyName.ToLower()
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' The type is not used and the result is always False; a Nothing argument throws at
        ' GetType.
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Produces a deep copy by writing this object and its data members, tracker included, to
    ''' memory and reading them back. The copy shares no references with the original, and its
    ''' OnDeserialized callback re-enables tracking.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(vw_DebtorsLedger))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' fail.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), vw_DebtorsLedger)
        End Using
    End Function

#End Region

#Region "Extensions"

    ''' <summary>
    ''' A lifted comparison with a Nothing TransValue yields Nothing, which If treats as False.
    ''' Returning Nothing from a Decimal property gives 0D. For example, -150.25 gives 150.25, while
    ''' 200 or Nothing gives 0.
    ''' </summary>
    Public ReadOnly Property Credit As Decimal
        Get
            If TransValue < 0 Then
                Return Math.Abs(TransValue.Value)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Mirror of Credit: 200 gives 200, while -150.25, zero or Nothing give 0, so at most one of
    ''' Debit and Credit is non-zero for a line.
    ''' </summary>
    Public ReadOnly Property Debit As Decimal
        Get
            If TransValue > 0 Then
                Return TransValue.Value
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The two values are simply added, so the sign of PaidValue decides the effect: 500 and -200
    ''' give 300, while 500 and 200 give 700. Value throws InvalidOperationException if either field
    ''' is Nothing. The constructor sets both to 0D, so a new instance returns 0.
    ''' </summary>
    Public ReadOnly Property OutStanding As Decimal
        Get
            Return (TransValue.Value + PaidValue.Value)
        End Get
    End Property

#End Region

End Class
End Namespace
