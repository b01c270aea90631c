' Represents one line of a DL credit as a self-tracking entity. Its scalar properties hold the
' amounts and VAT, plus the Guids of the line's department, funding, ledger code, VAT code and
' parent credit. Matching navigation properties hold the related objects themselves. Each scalar
' setter first records the old value in the ObjectChangeTracker, then marks the line Modified
' through OnPropertyChanged; key setters also drop a navigation object whose key no longer
' matches. Navigation setters call a Fixup routine, which moves the line between the parents'
' tblDLCreditLines collections and copies the parent's key back. Serialization callbacks set
' IsDeserializing so that both paths skip this work while DataContractSerializer rebuilds the
' graph, as Clone does.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager
Namespace Models
''' <summary>
''' The KnownType list lets DataContractSerializer write and read the five related entity types
''' reachable through the navigation properties. IsReference keeps an object that appears twice in
''' the graph as one shared instance, which matters because parents hold this line in their own
''' collections.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblDepartment))> _
<KnownType(GetType(tblFunding))> _
<KnownType(GetType(tblLedgerCode))> _
<KnownType(GetType(tblVATCode))> _
<KnownType(GetType(tblDLCredit))> _
Public Class tblDLCreditLine
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Each assignment goes through its property setter, and a setter does nothing when the value
    ''' equals the field's current value. The zero and Guid.Empty values already match the field
    ''' defaults, so only TransLineID, given a fresh Guid, actually changes here. Assigning Nothing
    ''' to a Guid property stores Guid.Empty.
    ''' </summary>
    Public Sub New()
        SourceType = 0
        SourceID = System.Guid.Empty
        VATCode = System.Guid.Empty
        VatRate = 0
        GoodsValue = 0
        VatValue = 0
        TransLineID = System.Guid.NewGuid
        LedgerCodeID = Nothing
        Department = Nothing
        Funding = Nothing
    End Sub

#Region "Count of non stored fields"
    ''' <summary>
    ''' Derived and not a DataMember, so it is recomputed on each read and never stored: goods
    ''' 100.00 and VAT 20.00 give 120.00. No PropertyChanged is raised for it when either part
    ''' changes.
    ''' </summary>
    Public ReadOnly Property LineValue As Decimal
        Get
            Return GoodsValue + VatValue
        End Get
    End Property

#End Region
#Region "Primitive Properties"

    ''' <summary>
    ''' Returns the backing field of TransLineID, so the entity key is the per-line Guid and not the
    ''' parent TransId shared by all lines of one credit.
    ''' </summary>
    Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey

        Return _transLineID
    End Function


    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "DL Credit Line"
    End Function

    ''' <summary>
    ''' Lists the stored scalar properties offered for binding; TransLineID, LineValue and the
    ''' navigation properties are not included. A new list is built on each call, so a caller can
    ''' change the result without affecting later calls.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim propsToBind As New List(Of String)
        propsToBind.Add("TransId")
        propsToBind.Add("TransLineNo")
        propsToBind.Add("SourceType")
        propsToBind.Add("SourceID")
        propsToBind.Add("VATCode")
        propsToBind.Add("VatRate")
        propsToBind.Add("GoodsValue")
        propsToBind.Add("VatValue")
        propsToBind.Add("Narrative")
        propsToBind.Add("LedgerCodeID")
        propsToBind.Add("Funding")
        propsToBind.Add("Department")
        Return propsToBind
    End Function

#Region "Foreign Key finder Functions"
    ''' <summary>
    ''' Lower-casing the name makes the match case-insensitive, so "TransId" and "transid" both give
    ''' tblDLCredit. Names that are not foreign keys here, such as "SourceID" or "Narrative", fall
    ''' to Case Else and yield Nothing. A Nothing argument throws on the ToLower call.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "department"
                Return GetType(tblDepartment)

            Case "funding"
                Return GetType(tblFunding)

            Case "ledgercodeid"
                Return GetType(tblLedgerCode)

            Case "vatcode"
                Return GetType(tblVATCode)

            Case "transid"
                Return GetType(tblDLCredit)


            Case Else
        End Select

        Return Nothing
    End Function
#End Region

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDLCreditLines"

    End Function
#Region "MasterDetail Functions"
    ''' <summary>
    ''' Returns False for any entity passed in, so the caller is told nothing was added to this
    ''' line.
    ''' </summary>
    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityTypeName As Type = Entity.GetType

        Return False
    End Function


    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityTypeName As Type = Entity.GetType

        Return False
    End Function
#End Region

#Region "Object Cloning"

    ''' <summary>
    ''' Makes a deep copy by writing this object to a memory stream and reading it back. Because the
    ''' navigation properties and ChangeTracker are DataMembers, related objects and tracking state
    ''' are copied as well. The deserialization callbacks below keep setters and fixups from
    ''' altering collections while the copy is rebuilt.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

        Dim ds As New DataContractSerializer(GetType(tblDLCreditLine))
        Using m As New IO.MemoryStream
            ds.WriteObject(m, Me)
            ' Rewinds the stream so ReadObject starts at the first byte written; left at the end,
            ' the read would find no data.
            m.Position = 0
            Return DirectCast(ds.ReadObject(m), tblDLCreditLine)
        End Using
    End Function
#End Region

    <DataMember()>
    Public Property TransId() As System.Guid
        Get
            Return _transId
        End Get
        Set(ByVal value As System.Guid)
            ' The old value is recorded before the field changes. If a parent credit is attached
            ' and its TransID differs from the new value, the parent is detached through its own
            ' setter, which also takes this line out of that parent's collection. When
            ' FixuptblDLCredit copies the parent's key here, the values match and the parent is
            ' kept.
            If Not Object.Equals(_transId, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("TransId", _transId)
                ' Skipped while deserializing, when the key and the related object are being
                ' restored together and must not clear each other.
                If Not IsDeserializing Then
                    ' FK Processing
                    If Me.tblDLCredit IsNot Nothing Then
                        If Not Object.Equals(Me.tblDLCredit.TransID, value) Then
                            ' clear the incorrect value from the dependant object
                            ' the related object does NOT exist in the Tracker Graph 
                            Me.tblDLCredit = Nothing
                        End If
                    End If
                End If
                _transId = value
                OnPropertyChanged("TransId")
            End If
        End Set
    End Property
    Private _transId As System.Guid

    <DataMember()>
    Public Property TransLineNo() As Short
        Get
            Return _transLineNo
        End Get
        Set(ByVal value As Short)
            If Not Object.Equals(_transLineNo, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)

                _transLineNo = value
                OnPropertyChanged("TransLineNo")
            End If
        End Set
    End Property
    Private _transLineNo As Short

    <DataMember()>
    Public Property SourceType() As Byte
        Get
            Return _sourceType
        End Get
        Set(ByVal value As Byte)
            If Not Object.Equals(_sourceType, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("SourceType", _sourceType)

                _sourceType = value
                OnPropertyChanged("SourceType")
            End If
        End Set
    End Property
    Private _sourceType As Byte

    <DataMember()>
    Public Property SourceID() As System.Guid
        Get
            Return _sourceID
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_sourceID, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("SourceID", _sourceID)

                _sourceID = value
                OnPropertyChanged("SourceID")
            End If
        End Set
    End Property
    Private _sourceID As System.Guid

    <DataMember()>
    Public Property VATCode() As System.Guid
        Get
            Return _vATCode
        End Get
        Set(ByVal value As System.Guid)
            ' Example: a line linked to a tblVATCode whose VATCode is A, then given B, loses the
            ' link and leaves that VAT code's tblDLCreditLines. Setting A again afterwards does
            ' not reattach it; only assigning tblVATCode does.
            If Not Object.Equals(_vATCode, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("VATCode", _vATCode)
                If Not IsDeserializing Then
                    ' FK Processing
                    If Me.tblVATCode IsNot Nothing Then
                        If Not Object.Equals(Me.tblVATCode.VATCode, value) Then
                            ' clear the incorrect value from the dependant object
                            ' the related object does NOT exist in the Tracker Graph 
                            Me.tblVATCode = Nothing
                        End If
                    End If
                End If
                _vATCode = value
                OnPropertyChanged("VATCode")
            End If
        End Set
    End Property
    Private _vATCode As System.Guid

    <DataMember()>
    Public Property VatRate() As Single
        Get
            Return _vatRate
        End Get
        Set(ByVal value As Single)
            If Not Object.Equals(_vatRate, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("VatRate", _vatRate)

                _vatRate = value
                OnPropertyChanged("VatRate")
            End If
        End Set
    End Property
    Private _vatRate As Single

    <DataMember()>
    Public Property GoodsValue() As Decimal
        Get
            Return _goodsValue
        End Get
        Set(ByVal value As Decimal)
            ' Changing goods or VAT changes LineValue too, but PropertyChanged is raised only for
            ' the stored property named here.
            If Not Object.Equals(_goodsValue, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("GoodsValue", _goodsValue)

                _goodsValue = value
                OnPropertyChanged("GoodsValue")
            End If
        End Set
    End Property
    Private _goodsValue As Decimal

    <DataMember()>
    Public Property VatValue() As Decimal
        Get
            Return _vatValue
        End Get
        Set(ByVal value As Decimal)
            If Not Object.Equals(_vatValue, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("VatValue", _vatValue)

                _vatValue = value
                OnPropertyChanged("VatValue")
            End If
        End Set
    End Property
    Private _vatValue As Decimal

    <DataMember()>
    Public Property Narrative() As String
        Get
            Return _narrative
        End Get
        Set(ByVal value As String)
            ' Object.Equals compares string content and treats two Nothing values as equal, so
            ' assigning the same text again records nothing and leaves the state alone.
            If Not Object.Equals(_narrative, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("Narrative", _narrative)

                _narrative = value
                OnPropertyChanged("Narrative")
            End If
        End Set
    End Property
    Private _narrative As String

    <DataMember()> _
    Public Property TransLineID() As System.Guid
        Get
            Return _transLineID
        End Get
        Set(ByVal value As System.Guid)
            ' A key change is allowed only while tracking is off or the line is still Added; a
            ' tracked line in any other state throws. Unlike the other setters, no original value
            ' is recorded here.
            If Not Object.Equals(_transLineID, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    If ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TransLineID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                End If
                _transLineID = value
                OnPropertyChanged("TransLineID")
            End If
        End Set
    End Property
    Private _transLineID As System.Guid

    <DataMember()>
    Public Property LedgerCodeID() As System.Guid
        Get
            Return _ledgerCodeID
        End Get
        Set(ByVal value As System.Guid)
            ' Same rule as TransId, checked against the attached ledger code's LedgerCodeId.
            If Not Object.Equals(_ledgerCodeID, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                If Not IsDeserializing Then
                    ' FK Processing
                    If Me.tblLedgerCode IsNot Nothing Then
                        If Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                            ' clear the incorrect value from the dependant object
                            ' the related object does NOT exist in the Tracker Graph 
                            Me.tblLedgerCode = Nothing
                        End If
                    End If
                End If
                _ledgerCodeID = value
                OnPropertyChanged("LedgerCodeID")
            End If
        End Set
    End Property
    Private _ledgerCodeID As System.Guid

    <DataMember()>
    Public Property Funding() As System.Guid
        Get
            Return _funding
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_funding, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("Funding", _funding)
                If Not IsDeserializing Then
                    ' FK Processing
                    If Me.tblFunding IsNot Nothing Then
                        If Not Object.Equals(Me.tblFunding.Funding, value) Then
                            ' clear the incorrect value from the dependant object
                            ' the related object does NOT exist in the Tracker Graph 
                            Me.tblFunding = Nothing
                        End If
                    End If
                End If
                _funding = value
                OnPropertyChanged("Funding")
            End If
        End Set
    End Property
    Private _funding As System.Guid

    <DataMember()>
    Public Property Department() As System.Guid
        Get
            Return _department
        End Get
        Set(ByVal value As System.Guid)
            If Not Object.Equals(_department, value) Then
                ' ChangeTracking Logic
                ChangeTracker.RecordOriginalValue("Department", _department)
                If Not IsDeserializing Then
                    ' FK Processing
                    If Me.tblDepartment IsNot Nothing Then
                        If Not Object.Equals(Me.tblDepartment.Department, value) Then
                            ' clear the incorrect value from the dependant object
                            ' the related object does NOT exist in the Tracker Graph 
                            Me.tblDepartment = Nothing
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
    Public Property tblDepartment() As tblDepartment
        Get
            Return _tblDepartment
        End Get
        Set(ByVal value As tblDepartment)
            ' ReferenceEquals means a different instance with the same key still counts as a
            ' change. The field is assigned before FixuptblDepartment runs, because the fixup
            ' reads the new parent through this property and receives the old one as its argument.
            ' OnNavigationPropertyChanged leaves the object state alone; the fixup keeps the
            ' relationship change as an original value instead.
            If Not ReferenceEquals(_tblDepartment, value) Then
                Dim previousValue As tblDepartment = _tblDepartment
                _tblDepartment = value
                FixuptblDepartment(previousValue)
                OnNavigationPropertyChanged("tblDepartment")
            End If
        End Set
    End Property
    Private _tblDepartment As tblDepartment

    <DataMember()> _
    Public Property tblFunding() As tblFunding
        Get
            Return _tblFunding
        End Get
        Set(ByVal value As tblFunding)
            ' Same sequence as tblDepartment, with FixuptblFunding keeping the Funding Guid and
            ' the funding's collection in step.
            If Not ReferenceEquals(_tblFunding, value) Then
                Dim previousValue As tblFunding = _tblFunding
                _tblFunding = value
                FixuptblFunding(previousValue)
                OnNavigationPropertyChanged("tblFunding")
            End If
        End Set
    End Property
    Private _tblFunding As tblFunding

    <DataMember()> _
    Public Property tblLedgerCode() As tblLedgerCode
        Get
            Return _tblLedgerCode
        End Get
        Set(ByVal value As tblLedgerCode)
            ' Same sequence, with FixuptblLedgerCode copying the ledger code's key into
            ' LedgerCodeID.
            If Not ReferenceEquals(_tblLedgerCode, value) Then
                Dim previousValue As tblLedgerCode = _tblLedgerCode
                _tblLedgerCode = value
                FixuptblLedgerCode(previousValue)
                OnNavigationPropertyChanged("tblLedgerCode")
            End If
        End Set
    End Property
    Private _tblLedgerCode As tblLedgerCode

    <DataMember()> _
    Public Property tblVATCode() As tblVATCode
        Get
            Return _tblVATCode
        End Get
        Set(ByVal value As tblVATCode)
            ' Same sequence, with FixuptblVATCode copying the VAT code's key into VATCode.
            If Not ReferenceEquals(_tblVATCode, value) Then
                Dim previousValue As tblVATCode = _tblVATCode
                _tblVATCode = value
                FixuptblVATCode(previousValue)
                OnNavigationPropertyChanged("tblVATCode")
            End If
        End Set
    End Property
    Private _tblVATCode As tblVATCode

    <DataMember()> _
    Public Property tblDLCredit() As tblDLCredit
        Get
            Return _tblDLCredit
        End Get
        Set(ByVal value As tblDLCredit)
            ' Attaching a credit is enough to set the foreign key, because the fixup copies its
            ' TransID into TransId and adds this line to the credit's tblDLCreditLines.
            If Not ReferenceEquals(_tblDLCredit, value) Then
                Dim previousValue As tblDLCredit = _tblDLCredit
                _tblDLCredit = value
                FixuptblDLCredit(previousValue)
                OnNavigationPropertyChanged("tblDLCredit")
            End If
        End Set
    End Property
    Private _tblDLCredit As tblDLCredit

#End Region

#Region "Entity Framework Change Tracking and INotifyPropertyChanged "
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' Added and Deleted survive edits: a new line stays Added and a deleted line stays
        ' Deleted, while any other state becomes Modified. Reading ChangeTracker here creates a
        ' tracker if none exists yet.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without touching the object state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners attach through the INotifyPropertyChanged interface. It fires
    ''' for both scalar and navigation changes.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on first read, so every setter and fixup can use ChangeTracker without a
            ' null check. The handler is attached once, when the tracker is created.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler moves from the old tracker to the new one. Only the current tracker's
            ' Deleted transition then clears this line's navigation properties, and a replaced
            ' tracker keeps no delegate back to this object.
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
    ''' NonSerialized affects only formatters that read fields; DataContractSerializer carries the
    ''' tracker through the DataMember ChangeTracker property.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' When the line moves to Deleted, every navigation property is cleared, so the fixups take
        ' it out of each parent's collection as the state changes.
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' The setter is Private, so only the two serialization callbacks change this flag.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        ' Set before members are read, so setters skip foreign-key clearing and fixups skip
        ' collection updates while values are restored.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Turns tracking on after every deserialization, so a line read from a stream or produced
        ' by Clone records changes from then on, even if its tracker was off before.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each assignment runs a fixup that removes the line from that parent's tblDLCreditLines and
    ''' records the old parent. The scalar Guid keys keep their values, because a fixup copies a key
    ''' only when a parent is set.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()

        tblDepartment = Nothing

        tblFunding = Nothing

        tblLedgerCode = Nothing

        tblVATCode = Nothing

        tblDLCredit = Nothing

    End Sub

#End Region

#Region "Association Fixup" 

    ''' <summary>
    ''' Keeps both ends of the department relationship in step. Example: moving a line from
    ''' department A to B removes it from A.tblDLCreditLines, adds it to B's if absent, and copies
    ''' B's Department Guid into Department. The Contains checks prevent duplicates when the parent
    ''' side has already made the change.
    ''' </summary>
    Private Sub FixuptblDepartment(previousValue As tblDepartment)
        ' Skipped during deserialization, when collections and original values are themselves
        ' being restored by the serializer.
        If IsDeserializing Then
            Return
        End If

        ' previousValue is Nothing the first time a department is attached, so nothing is removed
        ' then.
        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLines.Contains(Me) Then
            previousValue.tblDLCreditLines.Remove(Me)
        End If

        If tblDepartment IsNot Nothing Then
            If Not tblDepartment.tblDLCreditLines.Contains(Me) Then
                tblDepartment.tblDLCreditLines.Add(Me)
            End If

            ' Assigning through the property records the key change and marks the line Modified.
            ' The check in that setter keeps tblDepartment, since the key now matches.
            Department = tblDepartment.Department
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' If the stored original is the department now being set, the link is back where
            ' tracking began, so the entry is dropped; otherwise the previous department is
            ' recorded.
            If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                ChangeTracker.OriginalValues.Remove("tblDepartment")
            Else
                ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
            End If
            ' A newly attached department starts tracking too, so later edits to it are recorded
            ' alongside this line's.
            If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                tblDepartment.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblDepartment for the funding parent. Setting tblFunding to Nothing
    ''' leaves the Funding Guid as it was.
    ''' </summary>
    Private Sub FixuptblFunding(previousValue As tblFunding)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLines.Contains(Me) Then
            previousValue.tblDLCreditLines.Remove(Me)
        End If

        If tblFunding IsNot Nothing Then
            If Not tblFunding.tblDLCreditLines.Contains(Me) Then
                tblFunding.tblDLCreditLines.Add(Me)
            End If

            Funding = tblFunding.Funding
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblFunding") AndAlso ChangeTracker.OriginalValues("tblFunding") Is tblFunding Then
                ChangeTracker.OriginalValues.Remove("tblFunding")
            Else
                ChangeTracker.RecordOriginalValue("tblFunding", previousValue)
            End If
            If tblFunding IsNot Nothing AndAlso Not tblFunding.ChangeTracker.ChangeTrackingEnabled Then
                tblFunding.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for the ledger code; LedgerCodeID is copied from the ledger code's LedgerCodeId,
    ''' and the original-value entry is keyed "tblLedgerCode".
    ''' </summary>
    Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLines.Contains(Me) Then
            previousValue.tblDLCreditLines.Remove(Me)
        End If

        If tblLedgerCode IsNot Nothing Then
            If Not tblLedgerCode.tblDLCreditLines.Contains(Me) Then
                tblLedgerCode.tblDLCreditLines.Add(Me)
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
    ''' Same steps for the VAT code. Only the VATCode Guid is copied; VatRate is not taken from the
    ''' VAT code here.
    ''' </summary>
    Private Sub FixuptblVATCode(previousValue As tblVATCode)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLines.Contains(Me) Then
            previousValue.tblDLCreditLines.Remove(Me)
        End If

        If tblVATCode IsNot Nothing Then
            If Not tblVATCode.tblDLCreditLines.Contains(Me) Then
                tblVATCode.tblDLCreditLines.Add(Me)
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

    ''' <summary>
    ''' Same steps for the parent credit. Its tblDLCreditLines holds the credit's own lines, so this
    ''' keeps that collection and each line's TransId in agreement.
    ''' </summary>
    Private Sub FixuptblDLCredit(previousValue As tblDLCredit)
        If IsDeserializing Then
            Return
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLines.Contains(Me) Then
            previousValue.tblDLCreditLines.Remove(Me)
        End If

        If tblDLCredit IsNot Nothing Then
            If Not tblDLCredit.tblDLCreditLines.Contains(Me) Then
                tblDLCredit.tblDLCreditLines.Add(Me)
            End If

            TransId = tblDLCredit.TransID
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDLCredit") AndAlso ChangeTracker.OriginalValues("tblDLCredit") Is tblDLCredit Then
                ChangeTracker.OriginalValues.Remove("tblDLCredit")
            Else
                ChangeTracker.RecordOriginalValue("tblDLCredit", previousValue)
            End If
            ' Starting tracking on the credit means edits made to the parent after attaching a
            ' line are recorded as well.
            If tblDLCredit IsNot Nothing AndAlso Not tblDLCredit.ChangeTracker.ChangeTrackingEnabled Then
                tblDLCredit.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
