' Defines a serializable billing-line entity. Its scalar properties report changes to a per-object
' ObjectChangeTracker, and its four parent references (department, billing header, ledger code,
' VAT code) are kept in step with their key fields. The non-key scalar setters skip equal values,
' hand the old value to the tracker, and mark the object Modified through OnPropertyChanged.
' Setting a parent reference runs a Fixup method, which moves the line between the parents'
' tblInternalBillingLines collections and copies the parent's key into the matching key field.
' Setting such a key field to a value that differs from the loaded parent's key drops that parent.
' While deserializing, these fixups and cross-checks are suppressed, and tracking switches on once
' loading ends.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    ''' <summary>
    ''' The KnownType list lets the DataContractSerializer, including the one used by Clone, read
    ''' the parent types reached through the navigation data members. IsReference keeps a shared
    ''' parent as one instance, so two-way links survive a round trip.
    ''' </summary>
    <KnownType(GetType(tblDepartment)),
    KnownType(GetType(tblInternalBilling)),
    KnownType(GetType(tblLedgerCode)),
    KnownType(GetType(tblVATCode))>
    <DataContract(IsReference:=True)>
    <Serializable>
    Public Class tblInternalBillingLine
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Assignments go through the property setters, which act only when the new value differs
        ''' from the field default. Nothing on a Guid property gives Guid.Empty, so TransID,
        ''' VATCode, Department and LedgerCodeID match their defaults and their setters do nothing.
        ''' TransLineID's new Guid is the first differing value, and its setter creates the tracker.
        ''' </summary>
        Sub New()
            Me.TransLineID = System.Guid.NewGuid()
            Me.AccountNo = System.Guid.Empty
            Me.GoodsValue = 0
            Me.Narrative = ""
            Me.SourceID = System.Guid.Empty
            Me.SourceType = 0
            Me.TransLineNo = 0
            Me.TransID = Nothing
            Me.VATCode = Nothing
            Me.VATRate = 0
            Me.VATValue = 0
            Me.Department = Nothing
            Me.LedgerCodeID = Nothing
        End Sub

        ''' <summary>
        ''' The line's identity is TransLineID. TransID holds the key of the billing header it
        ''' belongs to.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.TransLineID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Internal Billing Line"
        End Function

        ''' <summary>
        ''' Lists the scalar columns other than the key TransLineID. Navigation and tracker
        ''' properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim result As New List(Of String)

            result.Add("TransID")
            result.Add("TransLineNo")
            result.Add("AccountNo")
            result.Add("GoodsValue")
            result.Add("SourceType")
            result.Add("SourceID")
            result.Add("VATCode")
            result.Add("VATRate")
            result.Add("VATValue")
            result.Add("Narrative")
            result.Add("Department")
            result.Add("LedgerCodeID")

            Return result
        End Function

        ''' <summary>
        ''' Maps a key-field name to the parent type it refers to, compared case-insensitively
        ''' through ToLower. For example, "LedgerCodeID" and "ledgercodeid" both give tblLedgerCode.
        ''' Any name not listed, such as "AccountNo" or "SourceID", gives Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "department"
                    Return GetType(tblDepartment)
                Case "transid"
                    Return GetType(tblInternalBilling)
                Case "ledgercodeid"
                    Return GetType(tblLedgerCode)
                Case "vatcode"
                    Return GetType(tblVATCode)

            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblInternalBillingLines"
        End Function

        ''' <summary>
        ''' A line holds no child collections, so this method and RemoveEntityFromCollection change
        ''' nothing and report False for any entity.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim IT As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim IT As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Copies by writing the object graph to memory with the DataContractSerializer and reading
        ''' it back. Because the navigation properties are data members, the parents reached from
        ''' this line are copied too. The copy comes back with tracking enabled by
        ''' OnDeserializedMethod.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim s As New System.Runtime.Serialization.DataContractSerializer(GetType(tblInternalBillingLine))
            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                s.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the first written byte instead of at
                ' the end.
                ms.Position = 0
                Return DirectCast(s.ReadObject(ms), tblInternalBillingLine)
            End Using
        End Function

        <DataMember()>
        Public Property TransLineID() As Guid
            Get
                Return _TransLineID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_TransLineID, value) Then
                    ' Once tracking is on, only an Added line may take a new TransLineID; any
                    ' other tracked state throws. This keeps the value returned by EntityKey
                    ' stable for a stored row.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property '" + "TransLineID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _TransLineID = value
                    OnPropertyChanged("TransLineID")
                End If
            End Set
        End Property
        Private _TransLineID As Guid

        <DataMember()>
        Public Property TransID() As Guid
            Get
                Return _TransID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_TransID, value) Then

                    ChangeTracker.RecordOriginalValue("TransID", _TransID)
                    If Not IsDeserializing Then
                        ' Outside deserialization, a loaded header whose own TransID differs from
                        ' the new value is dropped, so the reference and the key never disagree.
                        ' Setting it to Nothing runs FixuptblInternalBilling, which removes this
                        ' line from that header's collection. While deserializing, the field is
                        ' filled without this cross-check.
                        If tblInternalBilling IsNot Nothing AndAlso Not Object.Equals(tblInternalBilling.TransID, value) Then
                            tblInternalBilling = Nothing
                        End If
                    End If
                    _TransID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _TransID As Guid

        <DataMember()>
        Public Property TransLineNo() As Short
            Get
                Return _TransLineNo
            End Get
            Set(value As Short)
                If Not Object.Equals(_TransLineNo, value) Then
                    ChangeTracker.RecordOriginalValue("TransLineNo", _TransLineNo)
                    _TransLineNo = value
                    OnPropertyChanged("TransLineNo")
                End If
            End Set
        End Property
        Private _TransLineNo As Short

        <DataMember()>
        Public Property AccountNo() As Guid
            Get
                Return _AccountNo
            End Get
            Set(value As Guid)
                If Not Object.Equals(_AccountNo, value) Then
                    ChangeTracker.RecordOriginalValue("AccountNo", _AccountNo)
                    _AccountNo = value
                    OnPropertyChanged("AccountNo")
                End If
            End Set
        End Property
        Private _AccountNo As Guid

        <DataMember()>
        Public Property GoodsValue() As Decimal
            Get
                Return _GoodsValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_GoodsValue, value) Then
                    ChangeTracker.RecordOriginalValue("GoodsValue", _GoodsValue)
                    _GoodsValue = value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property
        Private _GoodsValue As Decimal

        <DataMember()>
        Public Property SourceType() As Byte
            Get
                Return _SourceType
            End Get
            Set(value As Byte)
                If Not Object.Equals(_SourceType, value) Then
                    ChangeTracker.RecordOriginalValue("SourceType", _SourceType)
                    _SourceType = value
                    OnPropertyChanged("SourceType")
                End If
            End Set
        End Property
        Private _SourceType As Byte

        <DataMember()>
        Public Property SourceID() As Guid
            Get
                Return _SourceID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_SourceID, value) Then
                    ChangeTracker.RecordOriginalValue("SourceID", _SourceID)
                    _SourceID = value
                    OnPropertyChanged("SourceID")
                End If
            End Set
        End Property
        Private _SourceID As Guid
        <DataMember()>
        Public Property VATCode() As Guid
            Get
                Return _VATCode
            End Get
            Set(value As Guid)
                If Not Object.Equals(_VATCode, value) Then
                    ChangeTracker.RecordOriginalValue("VATCode", _VATCode)
                    If Not IsDeserializing Then
                        ' Same rule as TransID. A loaded VAT code record with a different key is
                        ' dropped, and FixuptblVATCode then takes this line out of its collection.
                        If tblVATCode IsNot Nothing AndAlso Not Object.Equals(tblVATCode.VATCode, value) Then
                            tblVATCode = Nothing
                        End If
                    End If
                    _VATCode = value
                    OnPropertyChanged("VATCode")
                End If
            End Set
        End Property
        Private _VATCode As Guid

        <DataMember()>
        Public Property VATRate() As Single
            Get
                Return _VATRate
            End Get
            Set(value As Single)
                If Not Object.Equals(_VATRate, value) Then
                    ChangeTracker.RecordOriginalValue("VATRate", _VATRate)
                    _VATRate = value
                    OnPropertyChanged("VATRate")
                End If
            End Set
        End Property
        Private _VATRate As Single

        <DataMember()>
        Public Property VATValue() As Decimal
            Get
                Return _VATValue
            End Get
            Set(value As Decimal)
                If Not Object.Equals(_VATValue, value) Then
                    ChangeTracker.RecordOriginalValue("VATValue", _VATValue)
                    _VATValue = value
                    OnPropertyChanged("VATValue")
                End If
            End Set
        End Property
        Private _VATValue As Decimal

        <DataMember()>
        Public Property Narrative() As String
            Get
                Return _Narrative
            End Get
            Set(value As String)
                If Not Object.Equals(_Narrative, value) Then
                    ChangeTracker.RecordOriginalValue("Narrative", _Narrative)
                    _Narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property
        Private _Narrative As String

        <DataMember()>
        Public Property Department() As Guid
            Get
                Return _Department
            End Get
            Set(value As Guid)
                If Not Object.Equals(_Department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _Department)
                    If Not IsDeserializing Then
                        ' A department record whose key no longer matches is released, and its
                        ' fixup removes the line from that department's collection.
                        If tblDepartment IsNot Nothing AndAlso Not Object.Equals(tblDepartment.Department, value) Then
                            tblDepartment = Nothing
                        End If
                    End If
                    _Department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _Department As Guid

        <DataMember()>
        Public Property LedgerCodeID() As Guid
            Get
                Return _LedgerCodeID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_LedgerCodeID, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeID", _LedgerCodeID)
                    If Not IsDeserializing Then
                        ' The ledger-code reference is cleared when its LedgerCodeId differs from
                        ' the new key. The ledger code's collection loses this line through
                        ' FixuptblLedgerCode.
                        If tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(tblLedgerCode.LedgerCodeId, value) Then
                            tblLedgerCode = Nothing
                        End If
                    End If
                    _LedgerCodeID = value
                    OnPropertyChanged("LedgerCodeID")
                End If
            End Set
        End Property
        Private _LedgerCodeID As Guid

#Region "Navigation Properties"

        ''' <summary>
        ''' Navigation setters compare by reference and keep the old parent for the fixup. They
        ''' raise PropertyChanged without marking the line Modified; the key assignment made inside
        ''' the fixup does that.
        ''' </summary>
        <DataMember()>
        Public Property tblDepartment() As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(value As tblDepartment)
                If Not Object.ReferenceEquals(_tblDepartment, value) Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment

        <DataMember()>
        Public Property tblInternalBilling() As tblInternalBilling
            Get
                Return _tblInternalBilling
            End Get
            Set(value As tblInternalBilling)
                If Not Object.ReferenceEquals(_tblInternalBilling, value) Then
                    Dim previousValue As tblInternalBilling = _tblInternalBilling
                    _tblInternalBilling = value
                    FixuptblInternalBilling(previousValue)
                    OnNavigationPropertyChanged("tblInternalBilling")
                End If
            End Set
        End Property
        Private _tblInternalBilling As tblInternalBilling

        <DataMember()>
        Public Property tblLedgerCode() As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        <DataMember()>
        Public Property tblVATCode() As tblVATCode
            Get
                Return _tblVATCode
            End Get
            Set(value As tblVATCode)
                If Not Object.ReferenceEquals(_tblVATCode, value) Then
                    Dim previousValue As tblVATCode = _tblVATCode
                    _tblVATCode = value
                    FixuptblVATCode(previousValue)
                    OnNavigationPropertyChanged("tblVATCode")
                End If
            End Set
        End Property
        Private _tblVATCode As tblVATCode

#End Region

#Region "INotifyPropertyChanged Implementation"

        ''' <summary>
        ''' Any scalar change moves the tracker to Modified, except when it is already Added or
        ''' Deleted, which stay as they are. Listeners are notified afterwards.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify; the tracker state is left alone here.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private but still satisfies INotifyPropertyChanged, so binders subscribe
        ''' through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' The tracker is created lazily on first read, so every setter can use it. Both the getter
        ''' and the setter keep HandleObjectStateChanging attached only to the current tracker, so a
        ''' replaced tracker no longer clears this line's parents.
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
        ''' DataContract serialization carries the tracker through the ChangeTracker data member.
        ''' The NonSerialized mark only keeps field-based formatting from copying the field.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker moves to Deleted, every parent reference is cleared, and each fixup
        ''' takes the line out of that parent's collection. The key fields keep their values,
        ''' because fixups copy keys only from a non-null parent.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Raised before any member is read. From here until OnDeserializedMethod, fixups and key
        ''' cross-checks are skipped, so partly loaded parents are not rewired.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every deserialized line, including a Clone result, ends with tracking on. After
            ' that, a TransLineID change throws unless the state is Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment runs the matching fixup, which removes the line from the old parent's
        ''' collection and records the old parent when tracking is on.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblDepartment = Nothing
            tblInternalBilling = Nothing
            tblLedgerCode = Nothing
            tblVATCode = Nothing
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both sides of the department link consistent. The line leaves the previous
        ''' department's collection, joins the new one at most once, and takes its key. The Contains
        ''' checks let this run safely when the line is already a member.
        ''' </summary>
        Private Sub FixuptblDepartment(previousValue As tblDepartment)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillingLines.Contains(Me) Then
                previousValue.tblInternalBillingLines.Remove(Me)
            End If

            If tblDepartment IsNot Nothing Then
                If Not tblDepartment.tblInternalBillingLines.Contains(Me) Then
                    tblDepartment.tblInternalBillingLines.Add(Me)
                End If

                ' The key is copied through the Department setter. Because the parent's key equals
                ' the new value, that setter keeps the reference; it only records the old key and
                ' marks the line Modified.
                Department = tblDepartment.Department
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the stored original is the department now set, the change has been undone and
                ' the entry is removed. Otherwise the previous department is recorded. For
                ' example, changing A to B stores A, and changing B back to A then finds A and
                ' removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                ' When this line is tracked, a newly attached department that is not yet tracked
                ' is started tracking too.
                If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as FixuptblDepartment for the billing header. Collection
        ''' membership moves, TransID is copied from the header, and the old header is recorded, or
        ''' the entry is dropped when the change is reverted.
        ''' </summary>
        Private Sub FixuptblInternalBilling(previousValue As tblInternalBilling)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillingLines.Contains(Me) Then
                previousValue.tblInternalBillingLines.Remove(Me)
            End If

            If tblInternalBilling IsNot Nothing Then
                If Not tblInternalBilling.tblInternalBillingLines.Contains(Me) Then
                    tblInternalBilling.tblInternalBillingLines.Add(Me)
                End If

                TransID = tblInternalBilling.TransID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblInternalBilling") AndAlso ChangeTracker.OriginalValues("tblInternalBilling") Is tblInternalBilling Then
                    ChangeTracker.OriginalValues.Remove("tblInternalBilling")
                Else
                    ChangeTracker.RecordOriginalValue("tblInternalBilling", previousValue)
                End If
                If tblInternalBilling IsNot Nothing AndAlso Not tblInternalBilling.ChangeTracker.ChangeTrackingEnabled Then
                    tblInternalBilling.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The ledger-code link is kept two-way in the same way: membership in
        ''' tblInternalBillingLines moves, LedgerCodeID is copied from LedgerCodeId, and the
        ''' original reference is tracked.
        ''' </summary>
        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillingLines.Contains(Me) Then
                previousValue.tblInternalBillingLines.Remove(Me)
            End If

            If tblLedgerCode IsNot Nothing Then
                If Not tblLedgerCode.tblInternalBillingLines.Contains(Me) Then
                    tblLedgerCode.tblInternalBillingLines.Add(Me)
                End If

                LedgerCodeID = tblLedgerCode.LedgerCodeId
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is tblLedgerCode Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                If tblLedgerCode IsNot Nothing AndAlso Not tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies the department fixup pattern to the VAT code, copying its VATCode key and
        ''' starting tracking on a newly attached record when this line is tracked.
        ''' </summary>
        Private Sub FixuptblVATCode(previousValue As tblVATCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblInternalBillingLines.Contains(Me) Then
                previousValue.tblInternalBillingLines.Remove(Me)
            End If

            If tblVATCode IsNot Nothing Then
                If Not tblVATCode.tblInternalBillingLines.Contains(Me) Then
                    tblVATCode.tblInternalBillingLines.Add(Me)
                End If

                VATCode = tblVATCode.VATCode
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso ChangeTracker.OriginalValues("tblVATCode") Is tblVATCode Then
                    ChangeTracker.OriginalValues.Remove("tblVATCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
                End If
                If tblVATCode IsNot Nothing AndAlso Not tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                    tblVATCode.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
