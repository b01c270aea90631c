' A self-tracking entity for one cash-received transaction. Scalar setters record prior values in
' an ObjectChangeTracker and mark the object Modified. The two navigation references, to
' tblAccountType and tblCash, are kept in step with each parent's tblCashReceiveds collection and
' with the AccountType and Cash key values. Setting a key that disagrees with the attached parent
' drops the reference, and setting a reference copies the parent's key back. The IsDeserializing
' flag suppresses that fixup during data-contract deserialization, tracking is switched on once
' deserialization completes, and Clone reuses the same serialization round trip.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.IO

Namespace Models
''' <summary>
''' IsReference lets the serializer preserve shared references and cycles, such as this row
''' appearing in a parent's collection that points back to it.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblAccountType))> _
<KnownType(GetType(tblCash))> _
Public Class tblCashReceived
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property TransID As System.Guid
        Get
            Return _transID
        End Get
        Set(ByVal value As System.Guid)
            ' The key can change freely until tracking is on; after that it can change only while
            ' the object is still Added. The old key is never recorded as an original value.
            If Not Object.Equals(_transID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property '" + "TransID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made " + "when the object is not being tracked or is in the Added state.")
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As System.Guid

    <DataMember()> _
    Public Property TransDate As System.DateTime
        Get
            Return _transDate
        End Get
        Set(ByVal value As System.DateTime)
            If Not Object.Equals(_transDate, value) Then
                ' The old value is recorded before assignment so the tracker keeps what the field
                ' held before this change.
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As System.DateTime

    <DataMember()> _
    Public Property TransValue As System.Decimal
        Get
            Return _transValue
        End Get
        Set(ByVal value As System.Decimal)
            If Not Object.Equals(_transValue, value) Then
                ChangeTracker.RecordOriginalValue("TransValue", _transValue)
                _transValue = value
                OnPropertyChanged("TransValue")
            End If
        End Set
    End Property
    Private _transValue As System.Decimal

    <DataMember()> _
    Public Property AccountType As System.Int16
        Get
            Return _accountType
        End Get
        Set(ByVal value As System.Int16)
            If Not Object.Equals(_accountType, value) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                ' A key that no longer matches the attached parent clears the reference, so the
                ' key and the reference never disagree. This is skipped during deserialization,
                ' when members may arrive in any order.
                If Not IsDeserializing Then
                    If Me.tblAccountType IsNot Nothing Then
                        If Not Object.Equals(Me.tblAccountType.AccountType, value) Then
                            ' Clearing runs FixuptblAccountType, which removes this row from the
                            ' old parent's collection. It leaves AccountType alone because the
                            ' reference is now Nothing, so the setter does not recurse.
                            Me.tblAccountType = Nothing
                        End If
                    End If
                End If
                _accountType = value
                OnPropertyChanged("AccountType")
            End If
        End Set
    End Property
    Private _accountType As System.Int16

    <DataMember()> _
    Public Property AccountNo As System.Guid
        Get
            Return _accountNo
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    Private _accountNo As System.Guid

    <DataMember()> _
    Public Property Cash As System.Guid
        Get
            Return _cash
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_cash, value) Then
                ChangeTracker.RecordOriginalValue("Cash", _cash)
                ' The same rule as AccountType applies, here against the attached tblCash.
                If Not IsDeserializing Then
                    If Me.tblCash IsNot Nothing Then
                        If Not Object.Equals(Me.tblCash.Cash, value) Then
                            Me.tblCash = Nothing
                        End If
                    End If
                End If
                _cash = value
                OnPropertyChanged("Cash")
            End If
        End Set
    End Property
    Private _cash As System.Guid

    <DataMember()> _
    Public Property Narrative As System.String
        Get
            Return _narrative
        End Get
        Set(ByVal value As System.String)
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    #End Region
    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblAccountType As tblAccountType
        Get
            Return _tblAccountType
        End Get
        Set(value As tblAccountType)
            ' Only a different instance triggers fixup; assigning the same parent again does
            ' nothing.
            If Not Object.ReferenceEquals(_tblAccountType, value) Then
                Dim previousValue As tblAccountType = _tblAccountType
                _tblAccountType = value
                ' The field is assigned first and the old parent is passed on, so fixup can detach
                ' from it and then attach to the new one.
                FixuptblAccountType(previousValue)
                ' Navigation changes raise a notification without touching State; their change is
                ' kept as original values in the fixup methods.
                OnNavigationPropertyChanged("tblAccountType")
            End If
        End Set
    End Property
    Private _tblAccountType As tblAccountType

    <DataMember()> _
    Public Property tblCash As tblCash
        Get
            Return _tblCash
        End Get
        Set(value As tblCash)
            If Not Object.ReferenceEquals(_tblCash, value) Then
                Dim previousValue As tblCash = _tblCash
                _tblCash = value
                FixuptblCash(previousValue)
                OnNavigationPropertyChanged("tblCash")
            End If
        End Set
    End Property
    Private _tblCash As tblCash

    #End Region

    #Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        ' Added and Deleted objects keep their state; any other state becomes Modified on a scalar
        ' change.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' NonSerialized keeps the field out of binary serialization, while the DataMember on the
    ''' property carries the tracker in data-contract serialization.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker
    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily and subscribed once, so the getter never returns
            ' Nothing, even after the setter was given Nothing.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unsubscribing from the outgoing tracker stops its state changes from still reaching
            ' this object.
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
        ' Marking the row Deleted clears both references, and their fixups remove this row from
        ' the parents' collections.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    #End Region

    #Region "Deserialization Fixup"

    Private _isDeserializing As Boolean
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' While this flag is set, setters skip key/reference reconciliation and fixup, because
        ' related objects may not be populated yet.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Tracking starts only after the whole object has been read, so values restored by the
        ' serializer are not recorded as edits.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region

    #Region "Association Fixup"

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblAccountType = Nothing
        Me.tblCash = Nothing
    End Sub

    Private Sub FixuptblAccountType(previousValue As tblAccountType)
        If IsDeserializing Then
            Return
        End If
        ' The Contains checks make the detach and attach steps idempotent, so the row is never
        ' listed twice.
        If previousValue IsNot Nothing AndAlso previousValue.tblCashReceiveds.Contains(Me) Then
            previousValue.tblCashReceiveds.Remove(Me)
        End If
        If Me.tblAccountType IsNot Nothing Then
            If Not Me.tblAccountType.tblCashReceiveds.Contains(Me) Then
                Me.tblAccountType.tblCashReceiveds.Add(Me)
            End If
            ' This copies the parent's key. For example, attaching a parent whose AccountType is 3
            ' sets AccountType to 3. The setter then finds the reference already matching and
            ' keeps it.
            AccountType = Me.tblAccountType.AccountType
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Setting the reference back to the recorded original removes that entry, so the
            ' navigation no longer counts as changed. Any other value records the previous parent.
            If ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is Me.tblAccountType Then
                ChangeTracker.OriginalValues.Remove("tblAccountType")
            Else
                ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
            End If
            ' A newly attached parent starts tracking too, so edits made through it are recorded.
            If Me.tblAccountType IsNot Nothing AndAlso Not Me.tblAccountType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblAccountType.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblCash(previousValue As tblCash)
        If IsDeserializing Then
            Return
        End If
        ' This mirrors FixuptblAccountType for the tblCash parent and the Cash key.
        If previousValue IsNot Nothing AndAlso previousValue.tblCashReceiveds.Contains(Me) Then
            previousValue.tblCashReceiveds.Remove(Me)
        End If
        If Me.tblCash IsNot Nothing Then
            If Not Me.tblCash.tblCashReceiveds.Contains(Me) Then
                Me.tblCash.tblCashReceiveds.Add(Me)
            End If
            ' The parent's Cash key is copied into this row, and the Cash setter keeps the
            ' reference because the values now match.
            Cash = Me.tblCash.Cash
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Restoring the original tblCash drops the recorded entry; otherwise the previous
            ' reference is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblCash") AndAlso ChangeTracker.OriginalValues("tblCash") Is Me.tblCash Then
                ChangeTracker.OriginalValues.Remove("tblCash")
            Else
                ChangeTracker.RecordOriginalValue("tblCash", previousValue)
            End If
            If Me.tblCash IsNot Nothing AndAlso Not Me.tblCash.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCash.StartTracking()
            End If
        End If
    End Sub

    #End Region

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' The entity is identified by TransID, read straight from the field.
        Return _transID
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Cash Received"
    End Function

    ''' <summary>
    ''' Only the editable scalar columns are listed. TransID and the navigation references are left
    ''' out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim bProperties As New List(Of String)
        With bProperties
            .Add("TransDate")
            .Add("TransValue")
            .Add("AccountType")
            .Add("AccountNo")
            .Add("Cash")
            .Add("Narrative")
        End With
        Return bProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Matching is case-insensitive through ToLower, so "Cash" and "CASH" both map to tblCash.
        ' Unrecognised names return Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "accounttype"
                Return GetType(tblAccountType)
            Case "cash"
                Return GetType(tblCash)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblCashReceiveds"
    End Function

    Public Sub New()
        ' Each assignment goes through its setter, which skips values equal to the field default.
        ' Only TransID, a new Guid, and Narrative run their bodies, because "" differs from
        ' Nothing; 0D, 0 and Guid.Empty equal their defaults.
        Me.TransID = System.Guid.NewGuid
        Me.TransValue = 0D
        Me.AccountType = 0
        Me.AccountNo = System.Guid.Empty
        Me.Cash = System.Guid.Empty
        Me.Narrative = ""
    End Sub

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Any entity is refused and False is returned, since this type holds no child collections
        ' of its own.
        Dim entityType = Entity.GetType
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Removal likewise returns False for any entity.
        Dim entityType = Entity.GetType
        Return False
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' Serializing and deserializing gives a separate copy, including the tracker and whatever
        ' related objects the serializer reaches through the navigation properties.
        Dim dcSerializer As New DataContractSerializer(GetType(tblCashReceived))

        Using MS As New MemoryStream

            dcSerializer.WriteObject(MS, Me)
            ' The stream is rewound so reading starts at the data just written.
            MS.Position = 0

            ' Deserialization runs OnDeserializedMethod on the copy, so the clone comes back with
            ' tracking enabled.
            Clone = DirectCast(dcSerializer.ReadObject(MS), tblCashReceived)

        End Using

    End Function

End Class

End Namespace
