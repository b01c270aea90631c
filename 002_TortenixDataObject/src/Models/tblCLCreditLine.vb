' Represents one credit line as a serializable data-contract entity, with scalar columns, four
' references to related entities and an ObjectChangeTracker. Each scalar setter records the old
' value in the tracker before assigning it, and then raises PropertyChanged, which marks the
' object Modified. Setters for foreign-key values drop a related reference whose key no longer
' matches. Each reference setter runs a fixup routine that keeps the related entity's
' tblCLCreditLines collection and this line's key value in step, and records the original
' reference. While deserializing, the IsDeserializing flag switches that syncing off, and
' OnDeserializedMethod switches tracking on afterwards; Clone relies on this sequence by
' serializing and then deserializing a copy.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Namespace Models
''' <summary>
''' IsReference:=True makes DataContractSerializer keep object identity, so the cycle from line to
''' parent to tblCLCreditLines and back is written once. The KnownType entries let it handle the
''' related entity types reached through the reference properties.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblAccountType))> _
<KnownType(GetType(tblCLCredit))> _
<KnownType(GetType(tblDepartment))> _
<KnownType(GetType(tblVATCode))> _
Public Class tblCLCreditLine
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements IObjectWithChangeTracker

    #Region "Primitive Properties"

    ''' <summary>
    ''' Holds the key of the parent tblCLCredit: GetParentEntityType maps "transid" to that type,
    ''' and FixuptblCLCredit copies the credit's TransID here.
    ''' </summary>
    <DataMember()> _
    Public Property TransID As System.Guid
        Get
            Return _transID
        End Get
        Set(value As System.Guid)
            ' Object.Equals compares boxed values, so assigning the current value records nothing,
            ' raises no event and leaves the tracker state as it is.
            If Not Object.Equals(_transID, value) Then
                ' The old value is recorded before the field changes, so the tracker keeps the
                ' value from before this edit.
                ChangeTracker.RecordOriginalValue("TransID", _transID)
                ' This check is skipped during deserialization, so the serializer can restore the
                ' key and the reference in either order without one clearing the other.
                If Not IsDeserializing Then
                    If Me.tblCLCredit IsNot Nothing AndAlso Not Object.Equals(Me.tblCLCredit.TransID, value) Then
                        ' Clears a parent whose TransID differs from the new key. Setting the
                        ' reference to Nothing runs FixuptblCLCredit, which removes this line from
                        ' the old credit's collection. That fixup copies a key only when the new
                        ' reference is not Nothing, so TransID is not set again here.
                        Me.tblCLCredit = Nothing
                    End If
                End If
                _transID = value
                OnPropertyChanged("TransID")
            End If
        End Set
    End Property
    Private _transID As System.Guid

    <DataMember()> _
    Public Property TransLineNo As Short
        Get
            Return _transLineNo
        End Get
        Set(value As Short)
            ' Has no matching reference property, so changing it only records the old value and
            ' raises the change.
            If Not Object.Equals(_transLineNo, value) Then
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Short

    <DataMember()> _
    Public Property GoodsValue As Decimal
        Get
            Return _goodsValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_goodsValue, value) Then
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)
                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property
    Private _goodsValue As Decimal

    <DataMember()> _
    Public Property TransDate As System.DateTime
        Get
            Return _transDate
        End Get
        Set(value As System.DateTime)
            If Not Object.Equals(_transDate, value) Then
                ChangeTracker.RecordOriginalValue("TransDate", _transDate)
                _transDate = value
                OnPropertyChanged("TransDate")
            End If
        End Set
    End Property
    Private _transDate As System.DateTime

    <DataMember()> _
    Public Property AccountType As Short
        Get
            Return _accountType
        End Get
        Set(value As Short)
            If Not Object.Equals(_accountType, value) Then
                ChangeTracker.RecordOriginalValue("AccountType", _accountType)
                ' Same guard as TransID: a loaded tblAccountType whose AccountType differs from
                ' the new value is detached, unless the object is being deserialized.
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
    Private _accountType As Short

    <DataMember()> _
    Public Property AccountNo As System.Guid
        Get
            Return _accountNo
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_accountNo, value) Then
                ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                _accountNo = value
                OnPropertyChanged("AccountNo")
            End If
        End Set
    End Property
    Private _accountNo As System.Guid

    <DataMember()> _
    Public Property VATRate As Single
        Get
            Return _vATRate
        End Get
        Set(value As Single)
            If Not Object.Equals(_vATRate, value) Then
                ChangeTracker.RecordOriginalValue("VATRate", _vATRate)
                _vATRate = value
                OnPropertyChanged("VATRate")
            End If
        End Set
    End Property
    Private _vATRate As Single

    <DataMember()> _
    Public Property VATValue As Decimal
        Get
            Return _vATValue
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_vATValue, value) Then
                ChangeTracker.RecordOriginalValue("VATValue", _vATValue)
                _vATValue = value
                OnPropertyChanged("VATValue")
            End If
        End Set
    End Property
    Private _vATValue As Decimal

    <DataMember()> _
    Public Property VATCode As System.Guid
        Get
            Return _vATCode
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_vATCode, value) Then
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                ' Setting VATCode to a Guid that differs from the loaded tblVATCode's key drops
                ' that reference and removes this line from its collection.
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
    Private _vATCode As System.Guid

    <DataMember()> _
    Public Property Department As System.Guid
        Get
            Return _department
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_department, value) Then
                ChangeTracker.RecordOriginalValue("Department", _department)
                ' Same pattern for the department: a mismatched tblDepartment is cleared, except
                ' during deserialization.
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
    Private _department As System.Guid

    <DataMember()> _
    Public Property Narrative As String
        Get
            Return _narrative
        End Get
        Set(value As String)
            ' For strings Object.Equals compares content, but Nothing and "" count as different,
            ' so switching between them is recorded as a change.
            If Not Object.Equals(_narrative, value) Then
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()> _
    Public Property CreditLine As System.Guid
        Get
            Return _creditLine
        End Get
        Set(value As System.Guid)
            If Not Object.Equals(_creditLine, value) Then
                ' Key guard: while tracking is enabled, CreditLine can change only in the Added
                ' state; any other state throws. No original value is recorded for the key, but
                ' OnPropertyChanged still runs.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'CreditLine' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _creditLine = value
                OnPropertyChanged("CreditLine")
            End If
        End Set
    End Property
    Private _creditLine As System.Guid

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblAccountType As tblAccountType
        Get
            Return _tblAccountType
        End Get
        Set(value As tblAccountType)
            ' Uses reference identity, so assigning a different instance with equal keys still
            ' counts as a change and runs fixup.
            If Not Object.ReferenceEquals(_tblAccountType, value) Then
                ' The previous reference is kept so the fixup can remove this line from the old
                ' parent's collection. The field is assigned before the fixup runs, so the fixup
                ' reads the new value through the property.
                Dim previousValue As tblAccountType = _tblAccountType
                _tblAccountType = value
                FixuptblAccountType(previousValue)
                ' Navigation changes raise PropertyChanged without touching the tracker state; the
                ' change is recorded as an original value in the fixup.
                OnNavigationPropertyChanged("tblAccountType")
            End If
        End Set
    End Property
    Private _tblAccountType As tblAccountType

    <DataMember()> _
    Public Property tblCLCredit As tblCLCredit
        Get
            Return _tblCLCredit
        End Get
        Set(value As tblCLCredit)
            If Not Object.ReferenceEquals(_tblCLCredit, value) Then
                Dim previousValue As tblCLCredit = _tblCLCredit
                _tblCLCredit = value
                FixuptblCLCredit(previousValue)
                OnNavigationPropertyChanged("tblCLCredit")
            End If
        End Set
    End Property
    Private _tblCLCredit As tblCLCredit

    <DataMember()> _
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

    <DataMember()> _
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

    #End Region

    #Region "ChangeTracking"

    #Region "IObjectWithChangeTracker"

    ''' <summary>
    ''' Any state other than Added or Deleted becomes Modified. For example, editing GoodsValue on
    ''' an Added line leaves it Added, and editing a Deleted line leaves it Deleted. The event is
    ''' raised in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without moving the object to Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    ''' <summary>
    ''' Declared Private, so listeners subscribe through the INotifyPropertyChanged interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read and hooked to HandleObjectStateChanging, so reading this
            ' property never returns Nothing, even after it is set to Nothing.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unhooks the old tracker before it is replaced, so a discarded tracker can no longer
            ' clear this object's references.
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
    ''' NonSerialized only affects formatters that serialize fields. DataContractSerializer goes
    ''' through the DataMember property, whose setter hooks the handler on the restored tracker.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, every reference is cleared. Through the fixups this removes the
        ' line from each parent's tblCLCreditLines before the state changes.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    #End Region
#Region "Deserialization Methods"

    ''' <summary>
    ''' True only between OnDeserializingMethod and OnDeserializedMethod. While it is set, the
    ''' fixups return at once and the key setters keep their references.
    ''' </summary>
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <System.Runtime.Serialization.OnDeserializingAttribute()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub


    <System.Runtime.Serialization.OnDeserializedAttribute()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after every member has been restored, so the restored
        ' values are not recorded as edits. Every deserialized copy, including a Clone result,
        ' therefore comes out tracked.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Each assignment runs the matching fixup, which detaches this line from the old parent and
    ''' records the old reference. The key values stay as they were, because fixups copy keys only
    ''' from a non-Nothing reference.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblAccountType = Nothing
        Me.tblCLCredit = Nothing
        Me.tblDepartment = Nothing
        Me.tblVATCode = Nothing
    End Sub

    ''' <summary>
    ''' The steps run in this order: detach from the previous parent, attach to the new one and copy
    ''' its key, then adjust the original-value record. Because the reference is already set, the
    ''' AccountType setter finds a matching key and does not clear it.
    ''' </summary>
    Private Sub FixuptblAccountType(previousValue As tblAccountType)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblCLCreditLines.Contains(Me) Then
            previousValue.tblCLCreditLines.Remove(Me)
        End If
        If Me.tblAccountType IsNot Nothing Then
            If Not Me.tblAccountType.tblCLCreditLines.Contains(Me) Then
                Me.tblAccountType.tblCLCreditLines.Add(Me)
            End If
            Me.AccountType = Me.tblAccountType.AccountType
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the new reference is the one stored as original, the change has been undone and
            ' the entry is removed. For example, going from A to B records A; going back from B to
            ' A finds A stored and removes the entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblAccountType") AndAlso ChangeTracker.OriginalValues("tblAccountType") Is Me.tblAccountType Then
                ChangeTracker.OriginalValues.Remove("tblAccountType")
            Else
                ChangeTracker.RecordOriginalValue("tblAccountType", previousValue)
            End If
            ' A parent attached while tracking is on gets tracking started too, so later edits to
            ' it are recorded.
            If Me.tblAccountType IsNot Nothing AndAlso Not Me.tblAccountType.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblAccountType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblAccountType, for the parent credit. Attaching a credit copies its
    ''' TransID into this line and adds the line to its tblCLCreditLines.
    ''' </summary>
    Private Sub FixuptblCLCredit(previousValue As tblCLCredit)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblCLCreditLines.Contains(Me) Then
            previousValue.tblCLCreditLines.Remove(Me)
        End If
        If Me.tblCLCredit IsNot Nothing Then
            If Not Me.tblCLCredit.tblCLCreditLines.Contains(Me) Then
                Me.tblCLCredit.tblCLCreditLines.Add(Me)
            End If
            Me.TransID = Me.tblCLCredit.TransID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCLCredit") AndAlso ChangeTracker.OriginalValues("tblCLCredit") Is Me.tblCLCredit Then
                ChangeTracker.OriginalValues.Remove("tblCLCredit")
            Else
                ChangeTracker.RecordOriginalValue("tblCLCredit", previousValue)
            End If
            If Me.tblCLCredit IsNot Nothing AndAlso Not Me.tblCLCredit.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblCLCredit.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the department reference; attaching one copies its Department key.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblCLCreditLines.Contains(Me) Then
            previousValue.tblCLCreditLines.Remove(Me)
        End If
        If Me.tblDepartment IsNot Nothing Then
            If Not Me.tblDepartment.tblCLCreditLines.Contains(Me) Then
                Me.tblDepartment.tblCLCreditLines.Add(Me)
            End If
            Me.Department = Me.tblDepartment.Department
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is Me.tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            If Me.tblDepartment IsNot Nothing AndAlso Not Me.tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the VAT code reference; attaching one copies its VATCode key.
    ''' </summary>
    Private Sub FixuptblVATCode(previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblCLCreditLines.Contains(Me) Then
            previousValue.tblCLCreditLines.Remove(Me)
        End If
        If Me.tblVATCode IsNot Nothing Then
            If Not Me.tblVATCode.tblCLCreditLines.Contains(Me) Then
                Me.tblVATCode.tblCLCreditLines.Add(Me)
            End If
            Me.VATCode = Me.tblVATCode.VATCode
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblVATCode") AndAlso ChangeTracker.OriginalValues("tblVATCode") Is Me.tblVATCode Then
                ChangeTracker.OriginalValues.Remove("tblVATCode")
            Else
                ChangeTracker.RecordOriginalValue("tblVATCode", previousValue)
            End If
            If Me.tblVATCode IsNot Nothing AndAlso Not Me.tblVATCode.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblVATCode.StartTracking()
            End If
        End If
    End Sub

#End Region

    #End Region


    #Region "Class Initialisation"

    Public Sub New()
        ' Each new line gets a fresh Guid key. Assigning it reads ChangeTracker, which creates the
        ' tracker and hooks the state handler.
        Me.CreditLine = System.Guid.NewGuid
        ' These defaults equal the fields' initial values (zero, Guid.Empty, and Nothing for
        ' DateTime is DateTime's default), so each setter returns at its equality check without
        ' recording or raising anything.
        GoodsValue = 0
        AccountType = 0
        TransDate = Nothing
        AccountNo = Guid.Empty
        VATRate = 0
        VATValue = 0
        VATCode = Guid.Empty
        Department = Guid.Empty

    End Sub

#End Region

#Region "IEntityWithKey "

    ''' <summary>
    ''' Returns the CreditLine key straight from the field, bypassing the property.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
        'implement IEntityWithKey Interface
        Return _creditLine
    End Function

#End Region


    #Region "IAuditFields"

    ''' <summary>
    ''' Returns a fixed label for this entity type, whatever the record's contents.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ("CL Credit Line")
    End Function


    ''' <summary>
    ''' Lists the data-bound scalar columns in declaration order. The CreditLine key and the
    ''' reference properties are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim response As New List(Of String)

        response.Add("TransID")
        response.Add("TransLineNo")
        response.Add("GoodsValue")
        response.Add("TransDate")
        response.Add("AccountType")
        response.Add("AccountNo")
        response.Add("VATRate")
        response.Add("VATValue")
        response.Add("VATCode")
        response.Add("Department")
        response.Add("Narrative")

        Return response
    End Function

    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' Matching is case-insensitive because of ToLower; for example "VATCode" becomes "vatcode"
        ' and returns tblVATCode. AccountNo has no parent mapping, so it falls to Case Else and
        ' returns Nothing.
        Select Case ForeignKeyPropertyName.ToLower
            Case "accounttype"
                Return GetType(tblAccountType)

            Case "transid"
                Return GetType(tblCLCredit)

            Case "department"
                Return GetType(tblDepartment)

            Case "vatcode"
                Return GetType(tblVATCode)


            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        ' Matches the name of the collection each parent type uses to hold its lines, as used in
        ' the fixups.
        Return "tblCLCreditLines"
    End Function


    ''' <summary>
    ''' Returns False for any entity, because this type holds no child collections it could add to.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function

    ''' <summary>
    ''' Returns False for any entity, the counterpart of AddEntityToCollection.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function


    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        ' Makes a deep copy by a serialize-and-read round trip. Related entities reachable through
        ' references are copied too, keeping shared identity because of IsReference.
        Dim ser As New Runtime.Serialization.DataContractSerializer(GetType(Tortenix.DataObject.Models.tblCLCreditLine))

        Using Ms As New IO.MemoryStream
            ser.WriteObject(Ms, Me)
            ' Rewinds the stream so ReadObject starts from the first written byte rather than the
            ' end.
            Ms.Position = 0

            ' During the read, fixups are suppressed, so relations come back as serialized.
            ' OnDeserializedMethod then enables tracking on the copy.
            Clone = CType(ser.ReadObject(Ms), tblCLCreditLine)
        End Using

    End Function

    #End Region

End Class
End Namespace
