' Gives the cheque entity self-tracking behaviour. Each scalar setter hands the old value to the
' ObjectChangeTracker before assigning, then OnPropertyChanged marks the object Modified and
' raises PropertyChanged. The four navigation properties (account type, department, VAT code,
' bank) keep both ends of each link in step through their Fixup methods. Those methods move this
' cheque between the parents' tblCheques collections, copy the parent's key into the matching
' foreign-key property and record the previous reference. While deserializing, IsDeserializing
' makes setters and fixups skip relationship work until OnDeserializedMethod turns tracking on.
' When the tracker reports a change to Deleted, all four navigation references are cleared.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.System.DataObject.Database

Namespace Models
Partial Public Class tblCheque
    Implements IObjectWithChangeTracker
    Implements Global.System.ComponentModel.INotifyPropertyChanged

    #Region "Primitive Properties"

    ''' <summary>
    ''' TransID is the key, so no original value is kept for it. Once tracking is enabled, only an
    ''' object in the Added state may change it; in any other state the setter throws.
    ''' </summary>
    <DataMember()>
    Public Property TransID As Global.System.Guid 
        Get
            Return _transID
        End Get
        Set(value As Global.System.Guid)
            ' Object.Equals compares the boxed values, so assigning the current value is a no-op:
            ' no event and no state change.
            If Not Object.Equals(_transID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'TransID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _transID = value  
                OnPropertyChanged("TransID") 
            End If
        End Set
    End Property
    Private _transID As Global.System.Guid

    <DataMember()>
    Public Property TransDate As Global.System.DateTime 
        Get
            Return _transDate
        End Get
        Set(value As Global.System.DateTime)
            If Not Object.Equals(_transDate, value) Then
                ' Called before the field is overwritten so the tracker receives the value being
                ' replaced, not the new one.
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                    
                _transDate = value  
                OnPropertyChanged("TransDate") 
            End If
        End Set
    End Property
    Private _transDate As Global.System.DateTime

    <DataMember()>
    Public Property AccountType As Global.System.Int16 
        Get
            Return _accountType
        End Get
        Set(value As Global.System.Int16)
            If Not Object.Equals(_accountType, value) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                    
                ' Keeps the foreign key and navigation reference consistent. For example, if
                ' tblAccountType.AccountType is 3 and AccountType is set to 5, the reference is
                ' cleared, which runs FixuptblAccountType and removes this cheque from that
                ' parent's tblCheques. This is skipped while deserializing so that restoring
                ' stored values does not discard a reference already read in.
                If Not IsDeserializing Then
                    If Me.tblAccountType IsNot Nothing AndAlso Not Object.Equals(Me.tblAccountType.AccountType, value) Then
                        Me.tblAccountType = Nothing
                    End If 
                End If
                _accountType = value  
                OnPropertyChanged("AccountType") 
            End If
        End Set
    End Property
    Private _accountType As Global.System.Int16

    <DataMember()>
    Public Property AccountNo As Global.System.Guid 
        Get
            Return _accountNo
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                    
                _accountNo = value  
                OnPropertyChanged("AccountNo") 
            End If
        End Set
    End Property
    Private _accountNo As Global.System.Guid

    <DataMember()>
    Public Property VATRate As Global.System.Single 
        Get
            Return _vATRate
        End Get
        Set(value As Global.System.Single)
            If Not Object.Equals(_vATRate, value) Then
                ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                    
                _vATRate = value  
                OnPropertyChanged("VATRate") 
            End If
        End Set
    End Property
    Private _vATRate As Global.System.Single

    <DataMember()>
    Public Property VATValue As Global.System.Decimal 
        Get
            Return _vATValue
        End Get
        Set(value As Global.System.Decimal)
            If Not Object.Equals(_vATValue, value) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                    
                _vATValue = value  
                OnPropertyChanged("VATValue") 
            End If
        End Set
    End Property
    Private _vATValue As Global.System.Decimal

    <DataMember()>
    Public Property GoodsValue As Global.System.Decimal 
        Get
            Return _goodsValue
        End Get
        Set(value As Global.System.Decimal)
            If Not Object.Equals(_goodsValue, value) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                    
                _goodsValue = value  
                OnPropertyChanged("GoodsValue") 
            End If
        End Set
    End Property
    Private _goodsValue As Global.System.Decimal

    <DataMember()>
    Public Property Bank As Global.System.Guid 
        Get
            Return _bank
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_bank, value) Then
                ChangeTracker.RecordOriginalValue("Bank", _bank)
                    
                ' Same rule as AccountType: a Bank key that no longer matches the attached tblBank
                ' drops that reference, except during deserialization.
                If Not IsDeserializing Then
                    If Me.tblBank IsNot Nothing AndAlso Not Object.Equals(Me.tblBank.Bank, value) Then
                        Me.tblBank = Nothing
                    End If 
                End If
                _bank = value  
                OnPropertyChanged("Bank") 
            End If
        End Set
    End Property
    Private _bank As Global.System.Guid

    <DataMember()>
    Public Property ChequeNo As Global.System.Int32 
        Get
            Return _chequeNo
        End Get
        Set(value As Global.System.Int32)
            If Not Object.Equals(_chequeNo, value) Then
                ChangeTracker.RecordOriginalValue("ChequeNo", _chequeNo)
                    
                _chequeNo = value  
                OnPropertyChanged("ChequeNo") 
            End If
        End Set
    End Property
    Private _chequeNo As Global.System.Int32

    <DataMember()>
    Public Property Department As Global.System.Guid 
        Get
            Return _department
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                    
                ' A Department key that differs from the attached tblDepartment's key clears the
                ' reference, except during deserialization.
                If Not IsDeserializing Then
                    If Me.tblDepartment IsNot Nothing AndAlso Not Object.Equals(Me.tblDepartment.Department, value) Then
                        Me.tblDepartment = Nothing
                    End If 
                End If
                _department = value  
                OnPropertyChanged("Department") 
            End If
        End Set
    End Property
    Private _department As Global.System.Guid

    <DataMember()>
    Public Property VATCode As Global.System.Guid 
        Get
            Return _vATCode
        End Get
        Set(value As Global.System.Guid)
            If Not Object.Equals(_vATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                    
                ' A VATCode key that differs from the attached tblVATCode's key clears the
                ' reference, except during deserialization.
                If Not IsDeserializing Then
                    If Me.tblVATCode IsNot Nothing AndAlso Not Object.Equals(Me.tblVATCode.VATCode, value) Then
                        Me.tblVATCode = Nothing
                    End If 
                End If
                _vATCode = value  
                OnPropertyChanged("VATCode") 
            End If
        End Set
    End Property
    Private _vATCode As Global.System.Guid

    <DataMember()>
    Public Property Narrative As Global.System.String 
        Get
            Return _narrative
        End Get
        Set(value As Global.System.String)
            ' Strings are compared by value, so Nothing and "" count as different and switching
            ' between them is tracked as a change.
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    
                _narrative = value  
                OnPropertyChanged("Narrative") 
            End If
        End Set
    End Property
    Private _narrative As Global.System.String

    #End Region

    #Region "Navigation Properties"

    <DataMember()>
    Public Property tblAccountType As tblAccountType
        Get
            Return _tblAccountType
        End Get
        Set(value As tblAccountType)
            ' Reference comparison: assigning the same instance does nothing, but a different
            ' instance with an equal key still runs the fixup.
            If Not Object.ReferenceEquals(_tblAccountType, value) Then
                Dim previousValue As tblAccountType = _tblAccountType
                _tblAccountType = value
                ' The field is assigned first so the fixup sees the new parent through the
                ' property and the old one through previousValue.
                FixuptblAccountType(previousValue)
                ' Unlike scalar changes, this does not mark the object Modified itself. The
                ' Modified state comes from the foreign-key setter that the fixup calls when the
                ' key differs.
                OnNavigationPropertyChanged("tblAccountType")
            End If
        End Set
    End Property
    Private _tblAccountType As tblAccountType

    <DataMember()>
    Public Property tblDepartment As tblDepartment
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
    Public Property tblVATCode As tblVATCode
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

    <DataMember()>
    Public Property tblBank As tblBank
        Get
            Return _tblBank
        End Get
        Set(value As tblBank)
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

    #Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are left as they are, so editing a new or deleted object does not turn it
    ''' into Modified. Every other state becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The tracker field is excluded from binary serialization; if it is absent, the ChangeTracker
    ''' getter creates a fresh one on first access.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created lazily and subscribed to ObjectStateChanging so that a move to Deleted can
            ' clear this object's navigation references.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooks the outgoing tracker so its state changes no longer reach this object, then
            ' hooks the new one. Assigning Nothing is allowed; the next read creates a new
            ' tracker.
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
    ''' Only a transition to Deleted matters here. Clearing the references runs each fixup, which
    ''' removes this cheque from its parents' collections.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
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
    ''' Setting this flag makes the key setters and all fixups skip relationship work while the
    ''' serializer fills in members.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Tracking is switched on only after all members are restored, so values set during
        ' loading are not recorded as changes.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment goes through its property setter, so each runs the matching fixup and
    ''' records the removed parent as an original value when tracking is enabled.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblAccountType = Nothing
        tblDepartment = Nothing
        tblVATCode = Nothing
        tblBank = Nothing
    End Sub

    #End Region

    #Region "Association Fixup"

    ''' <summary>
    ''' Synchronises both sides of the link after tblAccountType changes: the old parent's
    ''' collection, the new parent's collection, the AccountType key, and the tracker's original
    ''' value.
    ''' </summary>
    Private Sub FixuptblAccountType(previousValue As tblAccountType)
        ' Returns early so that restoring a serialized graph does not change collections or record
        ' originals.
        If IsDeserializing Then
            Return
        End If

        ' The Contains checks stop this cheque being removed twice or added twice, since the
        ' parent's collection may already have been updated from its own side.
        If previousValue IsNot Nothing AndAlso previousValue.tblCheques.Contains(Me) Then
            previousValue.tblCheques.Remove(Me)
        End If

        If tblAccountType IsNot Nothing Then
            If Not tblAccountType.tblCheques.Contains(Me) Then
                tblAccountType.tblCheques.Add(Me)
            End If

            ' Goes through the AccountType setter, so the key change is recorded and marks the
            ' object Modified. Because the values now match, the setter does not clear the
            ' reference again. Setting the reference to Nothing leaves AccountType unchanged.
            AccountType = tblAccountType.AccountType
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the new reference is the recorded original, the change has been undone and the
            ' entry is removed. For example, original A, set to B records A; setting back to A
            ' removes the entry. Otherwise the previous reference is recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is tblAccountType Then
                ChangeTracker.OriginalValues.Remove("tblAccountType")
            Else
                ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
            End If

            ' Starts tracking on a newly attached parent so that its later changes are tracked
            ' too.
            If tblAccountType IsNot Nothing AndAlso Not tblAccountType.ChangeTracker.ChangeTrackingEnabled Then
                tblAccountType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblAccountType, applied to tblDepartment and the Department key.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblCheques.Contains(Me) Then
            previousValue.tblCheques.Remove(Me)
        End If

        If tblDepartment IsNot Nothing Then
            If Not tblDepartment.tblCheques.Contains(Me) Then
                tblDepartment.tblCheques.Add(Me)
            End If

            ' Assigned through the setter, so the key change is tracked and matches the new
            ' parent, which stops the setter from clearing the reference.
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
    ''' Same steps as FixuptblAccountType, applied to tblVATCode and the VATCode key.
    ''' </summary>
    Private Sub FixuptblVATCode(previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblCheques.Contains(Me) Then
            previousValue.tblCheques.Remove(Me)
        End If

        If tblVATCode IsNot Nothing Then
            If Not tblVATCode.tblCheques.Contains(Me) Then
                tblVATCode.tblCheques.Add(Me)
            End If

            VATCode = tblVATCode.VATCode
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Returning to the recorded original reference removes its entry; any other change
            ' records previousValue.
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

    ''' <summary>
    ''' Same steps as FixuptblAccountType, applied to tblBank and the Bank key.
    ''' </summary>
    Private Sub FixuptblBank(previousValue As tblBank)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblCheques.Contains(Me) Then
            previousValue.tblCheques.Remove(Me)
        End If

        If tblBank IsNot Nothing Then
            If Not tblBank.tblCheques.Contains(Me) Then
                tblBank.tblCheques.Add(Me)
            End If

            ' Copies the bank's key through the Bank setter; clearing tblBank leaves Bank at its
            ' last value.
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
