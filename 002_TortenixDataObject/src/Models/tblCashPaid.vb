' Holds one cash payment line as a self-tracking entity. It has a Guid transaction key, a date, an
' account type and number, goods and VAT amounts with a rate, a narrative, and Guid keys for its
' cash, department and VAT code, each key paired with a parent link. Primitive setters record old
' values in the ObjectChangeTracker and mark the entity Modified. The four foreign keys and their
' links keep each other in step, and each fixup moves this entry between the parents' tblCashPaids
' collections. When a link is cleared its key is not reset, so the key keeps its last value.
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Manager.DataObject


Namespace Models

    <DataContract(IsReference:=True)>
    <Serializable()>
    <KnownType(GetType(tblAccountType))> _
    <KnownType(GetType(tblCash))> _
    <KnownType(GetType(tblDepartment))> _
    <KnownType(GetType(tblVATCode))> _
    Public Class tblCashPaid
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Only TransID and Narrative actually change here. The numeric and Guid defaults already
        ''' equal 0 and Guid.Empty, so those setters return at once. Narrative goes from Nothing to
        ''' an empty string, which Object.Equals treats as different, so Nothing is recorded as its
        ''' original value and PropertyChanged is raised.
        ''' </summary>
        Public Sub New()
            Me.TransID = System.Guid.NewGuid()
            Me.AccountType = 0
            Me.AccountNo = Guid.Empty
            Me.GoodsValue = 0
            Me.VATValue = 0
            Me.VATRate = 0
            Me.Cash = Guid.Empty
            Me.Department = Guid.Empty
            Me.VATCode = Guid.Empty
            Me.Narrative = ""
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _transID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Cash Paid"
        End Function

        ''' <summary>
        ''' Lists the ten editable columns; TransID and the four navigation properties are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Ret As New List(Of String)

            Ret.Add("TransDate")
            Ret.Add("AccountType")
            Ret.Add("AccountNo")
            Ret.Add("GoodsValue")
            Ret.Add("VATValue")
            Ret.Add("VATRate")
            Ret.Add("Cash")
            Ret.Add("Department")
            Ret.Add("VATCode")
            Ret.Add("Narrative")

            Return Ret
        End Function

        ''' <summary>
        ''' Matching ignores case. Each of the four foreign keys maps to its parent type, while
        ''' AccountNo, which has no link here, and unknown names give Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "accounttype"
                    Return GetType(tblAccountType)
                Case "cash"
                    Return GetType(tblCash)
                Case "department"
                    Return GetType(tblDepartment)
                Case "vatcode"
                    Return GetType(tblVATCode)
            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCashPaids"
        End Function

        ''' <summary>
        ''' Returns False for any entity passed in; the remove method below does the same.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim ChildClass As Type = Entity.GetType

            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim ChildClass As Type = Entity.GetType

            Return False
        End Function

        ''' <summary>
        ''' Round-trips this object through DataContractSerializer, so the result is a separate
        ''' object graph that includes any linked parents. Tracking is on in the copy once its
        ''' OnDeserializedMethod runs, so from then on its TransID is fixed unless the copy is
        ''' Added.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblCashPaid))

            Using ms As New IO.MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return DirectCast(serializer.ReadObject(ms), tblCashPaid)
            End Using
        End Function

#Region "Primitive Properties"

        <DataMember()> _
        Public Property TransID As System.Guid
            Get
                Return _transID
            End Get
            Set(ByVal value As System.Guid)
                ' The check reads ChangeTracker, creating the tracker if needed. A tracked entity
                ' in any state but Added cannot take a new TransID; an Added or untracked one can.
                If Not Object.Equals(_transID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As System.Guid

        <DataMember()> _
        Public Property TransDate As Date
            Get
                Return _transDate
            End Get
            Set(ByVal value As Date)
                ' Boxed dates are compared by value, so assigning the same date again records
                ' nothing and leaves the state alone.
                If Not Object.Equals(_transDate, value) Then
                    ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                    _transDate = value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property
        Private _transDate As Date

        <DataMember()> _
        Public Property AccountType As Short
            Get
                Return _accountType
            End Get
            Set(ByVal value As Short)
                ' When the new Short value differs from the linked tblAccountType's AccountType,
                ' the link is dropped. The resulting fixup removes this entry from that parent's
                ' tblCashPaids and leaves the key for this setter to store.
                If Not Object.Equals(_accountType, value) Then
                    ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                    If Not IsDeserializing Then
                        If tblAccountType IsNot Nothing Then
                            If Not Object.Equals(tblAccountType.AccountType, value) Then
                                tblAccountType = Nothing
                            End If
                        End If
                    End If
                    _accountType = value
                    OnPropertyChanged("AccountType")
                End If
            End Set
        End Property
        Private _accountType As Short

        <DataMember()> _
        Public Property AccountNo As System.Guid
            Get
                Return _accountNo
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_accountNo, value) Then
                    ' AccountNo has no paired link, so changing it only records the old value and
                    ' notifies.
                    ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                    _accountNo = value
                    OnPropertyChanged("AccountNo")
                End If
            End Set
        End Property
        Private _accountNo As System.Guid

        <DataMember()> _
        Public Property GoodsValue As Decimal
            Get
                Return _goodsValue
            End Get
            Set(ByVal value As Decimal)
                ' Decimals compare by value, so changing 10.0 to 10.00 counts as equal and does
                ' not mark the entity Modified.
                If Not Object.Equals(_goodsValue, value) Then
                    ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                    _goodsValue = value
                    OnPropertyChanged("GoodsValue")
                End If
            End Set
        End Property
        Private _goodsValue As Decimal

        <DataMember()> _
        Public Property VATValue As Decimal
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
        Private _vATValue As Decimal

        <DataMember()> _
        Public Property VATRate As Single
            Get
                Return _vATRate
            End Get
            Set(ByVal value As Single)
                ' Single values are compared exactly, so any difference, however small, is
                ' recorded as a change.
                If Not Object.Equals(_vATRate, value) Then
                    ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                    _vATRate = value
                    OnPropertyChanged("VATRate")
                End If
            End Set
        End Property
        Private _vATRate As Single

        <DataMember()> _
        Public Property Cash As System.Guid
            Get
                Return _cash
            End Get
            Set(ByVal value As System.Guid)
                ' Example: Cash holds G1 with a tblCash for G1 linked, and G2 is assigned. The
                ' link is set to Nothing, and FixuptblCash removes this entry from the old
                ' parent's collection but, with no link left, does not touch Cash. This setter
                ' then stores G2.
                If Not Object.Equals(_cash, value) Then
                    ChangeTracker.RecordOriginalValue("Cash", _cash)
                    If Not IsDeserializing Then
                        If tblCash IsNot Nothing Then
                            If Not Object.Equals(tblCash.Cash, value) Then
                                tblCash = Nothing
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
        Public Property Department As System.Guid
            Get
                Return _department
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        If tblDepartment IsNot Nothing Then
                            If Not Object.Equals(tblDepartment.Department, value) Then
                                tblDepartment = Nothing
                            End If
                        End If
                    End If
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _department As System.Guid

        <DataMember()> _
        Public Property VATCode As System.Guid
            Get
                Return _vATCode
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_vATCode, value) Then
                    ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                    If Not IsDeserializing Then
                        If tblVATCode IsNot Nothing Then
                            If Not Object.Equals(tblVATCode.VATCode, value) Then
                                tblVATCode = Nothing
                            End If
                        End If
                    End If
                    _vATCode = value
                    OnPropertyChanged("VATCode")
                End If
            End Set
        End Property
        Private _vATCode As System.Guid

        <DataMember()> _
        Public Property Narrative As String
            Get
                Return _narrative
            End Get
            Set(ByVal value As String)
                ' Nothing and an empty string count as different, so switching between them
                ' records a change and marks the entity Modified.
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
            Set(ByVal value As tblAccountType)
                ' Comparison is by reference, so a different object with the same key still
                ' triggers the fixup and collection moves.
                If Not Object.ReferenceEquals(_tblAccountType, value) Then
                    Dim previousValue As tblAccountType = _tblAccountType
                    ' The field is set before the fixup. When the fixup copies AccountType from
                    ' the new parent, the key setter sees a matching link and does not clear it.
                    _tblAccountType = value
                    FixuptblAccountType(previousValue)
                    ' A link change alone does not mark the entity Modified; only a changed key
                    ' copied by the fixup does.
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
            Set(ByVal value As tblCash)
                If Not Object.ReferenceEquals(_tblCash, value) Then
                    Dim previousValue As tblCash = _tblCash
                    _tblCash = value
                    FixuptblCash(previousValue)
                    OnNavigationPropertyChanged("tblCash")
                End If
            End Set
        End Property
        Private _tblCash As tblCash

        <DataMember()> _
        Public Property tblDepartment As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(ByVal value As tblDepartment)
                If Not Object.ReferenceEquals(_tblDepartment, value) Then
                    Dim previousValue As tblDepartment = _tblDepartment
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment

        <DataMember()> _
        Public Property tblVATCode As tblVATCode
            Get
                Return _tblVATCode
            End Get
            Set(ByVal value As tblVATCode)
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

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            ' Example: an Unchanged entity becomes Modified after any primitive change, while an
            ' Added entity stays Added and a Deleted one stays Deleted.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily on first access and subscribed to state changes,
                ' so callers never see Nothing from this getter.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The state-change handler is detached from the old tracker before the new one is
                ' attached, so only the current tracker can clear this entity's links.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' On deletion all four links are cleared, removing this entry from each parent's
            ' tblCashPaids. AccountType and the three Guid keys keep their values, because the
            ' fixups copy keys only from a link that is present.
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

        <System.Runtime.Serialization.OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' This runs before any member is read. Key setters then leave links alone and the
            ' fixups return early, so restoring members in any order cannot make keys and links
            ' undo each other or alter parent collections.
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking starts only after all members are restored, so the restored values are not
            ' recorded as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblAccountType = Nothing
            tblCash = Nothing
            tblDepartment = Nothing
            tblVATCode = Nothing
        End Sub

        ''' <summary>
        ''' When the link is cleared, only the collection removal and the original-value bookkeeping
        ''' run; AccountType keeps its last value.
        ''' </summary>
        Private Sub FixuptblAccountType(ByVal previousValue As tblAccountType)
            If IsDeserializing Then Return
            ' Contains is checked first, so removing from a parent that never held this entry does
            ' nothing, and the check below keeps this entry from being added twice.
            If previousValue IsNot Nothing AndAlso previousValue.tblCashPaids.Contains(Me) Then
                previousValue.tblCashPaids.Remove(Me)
            End If

            If tblAccountType IsNot Nothing Then
                If Not tblAccountType.tblCashPaids.Contains(Me) Then
                    tblAccountType.tblCashPaids.Add(Me)
                End If

                ' The key is copied through its setter, which records the old AccountType and
                ' marks the entity Modified when the value differs. Because the link is already
                ' set, that setter sees a match and keeps it.
                AccountType = tblAccountType.AccountType
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the link has returned to the object stored as its original, the entry is
                ' removed because nothing net has changed; otherwise the previous object is
                ' recorded. Example: type A replaced by B records A, and setting A back finds A
                ' stored and drops the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is tblAccountType Then
                    ChangeTracker.OriginalValues.Remove("tblAccountType")
                Else
                    ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
                End If
                If tblAccountType IsNot Nothing AndAlso Not tblAccountType.ChangeTracker.ChangeTrackingEnabled Then
                    ' A parent that is linked while not tracking has its tracking started, so
                    ' edits made to it afterwards are recorded.
                    tblAccountType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as FixuptblAccountType, for the cash link and the Cash key.
        ''' </summary>
        Private Sub FixuptblCash(ByVal previousValue As tblCash)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblCashPaids.Contains(Me) Then
                previousValue.tblCashPaids.Remove(Me)
            End If

            If tblCash IsNot Nothing Then
                If Not tblCash.tblCashPaids.Contains(Me) Then
                    tblCash.tblCashPaids.Add(Me)
                End If

                Cash = tblCash.Cash
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCash") AndAlso ChangeTracker.OriginalValues("tblCash") Is tblCash Then
                    ChangeTracker.OriginalValues.Remove("tblCash")
                Else
                    ChangeTracker.RecordOriginalValue("tblCash", previousValue)
                End If
                If tblCash IsNot Nothing AndAlso Not tblCash.ChangeTracker.ChangeTrackingEnabled Then
                    tblCash.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as FixuptblAccountType, for the department link and the
        ''' Department key.
        ''' </summary>
        Private Sub FixuptblDepartment(ByVal previousValue As tblDepartment)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblCashPaids.Contains(Me) Then
                previousValue.tblCashPaids.Remove(Me)
            End If

            If tblDepartment IsNot Nothing Then
                If Not tblDepartment.tblCashPaids.Contains(Me) Then
                    tblDepartment.tblCashPaids.Add(Me)
                End If

                Department = tblDepartment.Department
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as FixuptblAccountType, for the VAT code link and the VATCode
        ''' key.
        ''' </summary>
        Private Sub FixuptblVATCode(ByVal previousValue As tblVATCode)
            If IsDeserializing Then Return
            If previousValue IsNot Nothing AndAlso previousValue.tblCashPaids.Contains(Me) Then
                previousValue.tblCashPaids.Remove(Me)
            End If

            If tblVATCode IsNot Nothing Then
                If Not tblVATCode.tblCashPaids.Contains(Me) Then
                    tblVATCode.tblCashPaids.Add(Me)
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
