' Holds one credit line of a DL credit submission as a serializable entity that tracks its own
' changes and keeps foreign keys, navigation references and the parents' child collections
' consistent. Each scalar setter records the old value in the ObjectChangeTracker and raises
' PropertyChanged, which also marks the entity Modified. Assigning a navigation property runs a
' fixup routine that moves this line between parent collections, copies the parent's key into the
' matching foreign-key field and records the old reference. The reverse path runs when a foreign
' key is set to a value that disagrees with the attached parent, so that parent reference is
' dropped. Deserialization suspends these fixups through a flag, and a change to the Deleted state
' detaches every parent.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes DataContractSerializer write shared objects once and keep cycles,
    ''' which the parent-to-child links create. KnownType lists the parent types reachable through
    ''' the navigation properties.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblDepartment))> _
    <KnownType(GetType(tblDLCreditSubmission))> _
    <KnownType(GetType(tblFunding))> _
    <KnownType(GetType(tblLedgerCode))> _
    <KnownType(GetType(tblVATCode))> _
    Public Class tblDLCreditLineSubmission
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' The assignments below go through the property setters, so the first one that reaches
        ''' ChangeTracker creates the tracker lazily.
        ''' </summary>
        Public Sub New()
            ' SourceType, SourceID, Vatcode, VatRate, GoodsValue, VatValue and LedgerCodeID are
            ' given the values their fields already hold. Their setters therefore stop at the
            ' equality check and record nothing.
            SourceType = 0
            SourceID = Nothing
            Vatcode = Nothing
            VatRate = 0.0!
            GoodsValue = 0D
            VatValue = 0D
            ' This is the only assignment here that passes its setter's equality check. The new
            ' Guid becomes the entity key returned by EntityKey, and the key setter's tracking
            ' rule applies to it.
            CreditLineSubmission = System.Guid.NewGuid()
            LedgerCodeID = Nothing
        End Sub

#Region "Primitive Properties"

        <DataMember()> _
        Public Property TransID As Global.System.Guid
            Get
                Return _transID
            End Get
            Set(value As Global.System.Guid)
                ' Object.Equals boxes both Guids and compares them by value, so assigning the
                ' current value records nothing and raises no event.
                If Not Object.Equals(_transID, value) Then
                    ChangeTracker.RecordOriginalValue("TransID", _transID)
                    If Not IsDeserializing Then
                        ' Keeps the foreign key and the navigation reference in step. If the
                        ' attached parent's TransID no longer matches the new value, the reference
                        ' is cleared, and its fixup removes this line from that parent's
                        ' collection. The check is skipped while deserializing, so restoring the
                        ' scalar does not throw away a parent that is restored alongside it.
                        If Me.tblDLCreditSubmission IsNot Nothing AndAlso Not Object.Equals(Me.tblDLCreditSubmission.TransID, value) Then
                            Me.tblDLCreditSubmission = Nothing
                        End If
                    End If
                    _transID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _transID As Global.System.Guid

        <DataMember()> _
        Public Property TransLineNo As Global.System.Int16
            Get
                Return _transLineNo
            End Get
            Set(value As Global.System.Int16)
                If Not Object.Equals(_transLineNo, value) Then
                    ChangeTracker.RecordOriginalValue("TransLineNo", _transLineNo)
                    _transLineNo = value
                    OnPropertyChanged("TransLineNo")
                End If
            End Set
        End Property
        Private _transLineNo As Global.System.Int16

        <DataMember()> _
        Public Property SourceType As Global.System.Byte
            Get
                Return _sourceType
            End Get
            Set(value As Global.System.Byte)
                ' SourceType, SourceID, VatRate, GoodsValue, VatValue and Narrative use the plain
                ' pattern: record the original, store the value, notify. No navigation property
                ' depends on them.
                If Not Object.Equals(_sourceType, value) Then
                    ChangeTracker.RecordOriginalValue("SourceType", _sourceType)
                    _sourceType = value
                    OnPropertyChanged("SourceType")
                End If
            End Set
        End Property
        Private _sourceType As Global.System.Byte

        <DataMember()> _
        Public Property SourceID As Global.System.Guid
            Get
                Return _sourceID
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_sourceID, value) Then
                    ChangeTracker.RecordOriginalValue("SourceID", _sourceID)
                    _sourceID = value
                    OnPropertyChanged("SourceID")
                End If
            End Set
        End Property
        Private _sourceID As Global.System.Guid

        <DataMember()> _
        Public Property Vatcode As Global.System.Guid
            Get
                Return _vatcode
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_vatcode, value) Then
                    ChangeTracker.RecordOriginalValue("Vatcode", _vatcode)
                    If Not IsDeserializing Then
                        ' Same consistency rule as TransID, checked against the attached
                        ' tblVATCode's VATCode.
                        If Me.tblVATCode IsNot Nothing AndAlso Not Object.Equals(Me.tblVATCode.VATCode, value) Then
                            Me.tblVATCode = Nothing
                        End If
                    End If
                    _vatcode = value
                    OnPropertyChanged("Vatcode")
                End If
            End Set
        End Property
        Private _vatcode As Global.System.Guid

        <DataMember()> _
        Public Property VatRate As Global.System.Single
            Get
                Return _vatRate
            End Get
            Set(value As Global.System.Single)
                ' Single values are compared by value after boxing. Object.Equals on two NaN
                ' singles returns True, so NaN to NaN counts as no change.
                If Not Object.Equals(_vatRate, value) Then
                    ChangeTracker.RecordOriginalValue("VatRate", _vatRate)
                    _vatRate = value
                    OnPropertyChanged("VatRate")
                End If
            End Set
        End Property
        Private _vatRate As Global.System.Single

        <DataMember()> _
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

        <DataMember()> _
        Public Property VatValue As Global.System.Decimal
            Get
                Return _vatValue
            End Get
            Set(value As Global.System.Decimal)
                If Not Object.Equals(_vatValue, value) Then
                    ChangeTracker.RecordOriginalValue("VatValue", _vatValue)
                    _vatValue = value
                    OnPropertyChanged("VatValue")
                End If
            End Set
        End Property
        Private _vatValue As Global.System.Decimal

        <DataMember()> _
        Public Property Narrative As Global.System.String
            Get
                Return _narrative
            End Get
            Set(value As Global.System.String)
                ' Two Nothing strings compare equal, and strings compare by content, so only a
                ' real text change is recorded.
                If Not Object.Equals(_narrative, value) Then
                    ChangeTracker.RecordOriginalValue("Narrative", _narrative)
                    _narrative = value
                    OnPropertyChanged("Narrative")
                End If
            End Set
        End Property
        Private _narrative As Global.System.String

        <DataMember()> _
        Public Property CreditLineSubmission As Global.System.Guid
            Get
                Return _creditLineSubmission
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_creditLineSubmission, value) Then
                    ' Key changes are allowed only while tracking is off or the entity is still
                    ' Added. For example, a tracked entity in the Modified state throws here. No
                    ' original value is recorded for the key, because a tracked entity can only
                    ' change it while Added.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CreditLineSubmission' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _creditLineSubmission = value
                    OnPropertyChanged("CreditLineSubmission")
                End If
            End Set
        End Property
        Private _creditLineSubmission As Global.System.Guid

        <DataMember()> _
        Public Property LedgerCodeID As Global.System.Guid
            Get
                Return _ledgerCodeID
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_ledgerCodeID, value) Then
                    ChangeTracker.RecordOriginalValue("LedgerCodeID", _ledgerCodeID)
                    If Not IsDeserializing Then
                        ' Same rule as TransID, compared with the attached tblLedgerCode's
                        ' LedgerCodeId.
                        If Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value) Then
                            Me.tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCodeID = value
                    OnPropertyChanged("LedgerCodeID")
                End If
            End Set
        End Property
        Private _ledgerCodeID As Global.System.Guid

        <DataMember()> _
        Public Property Department As Global.System.Guid
            Get
                Return _department
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)
                    If Not IsDeserializing Then
                        ' Same rule as TransID, compared with the attached tblDepartment's
                        ' Department.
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

        <DataMember()> _
        Public Property Funding As Global.System.Guid
            Get
                Return _funding
            End Get
            Set(value As Global.System.Guid)
                If Not Object.Equals(_funding, value) Then
                    ChangeTracker.RecordOriginalValue("Funding", _funding)
                    If Not IsDeserializing Then
                        ' Same rule as TransID, compared with the attached tblFunding's Funding.
                        If Me.tblFunding IsNot Nothing AndAlso Not Object.Equals(Me.tblFunding.Funding, value) Then
                            Me.tblFunding = Nothing
                        End If
                    End If
                    _funding = value
                    OnPropertyChanged("Funding")
                End If
            End Set
        End Property
        Private _funding As Global.System.Guid

#End Region

#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblDepartment As tblDepartment
            Get
                Return _tblDepartment
            End Get
            Set(value As tblDepartment)
                ' Navigation properties compare by reference, so assigning a different object with
                ' the same key still runs the fixup.
                If Not Object.ReferenceEquals(_tblDepartment, value) Then
                    Dim previousValue = _tblDepartment
                    ' The field is set before the fixup runs, so the foreign-key setter called
                    ' from the fixup sees the new parent. Because that parent's key matches, the
                    ' setter does not clear the reference again. Reversing these two lines would
                    ' make the fixup's key copy null out the parent it just attached.
                    _tblDepartment = value
                    FixuptblDepartment(previousValue)
                    ' Navigation changes only raise the event. Any state change comes from the
                    ' foreign-key setter that the fixup calls.
                    OnNavigationPropertyChanged("tblDepartment")
                End If
            End Set
        End Property
        Private _tblDepartment As tblDepartment

        <DataMember()> _
        Public Property tblDLCreditSubmission As tblDLCreditSubmission
            Get
                Return _tblDLCreditSubmission
            End Get
            Set(value As tblDLCreditSubmission)
                If Not Object.ReferenceEquals(_tblDLCreditSubmission, value) Then
                    Dim previousValue = _tblDLCreditSubmission
                    _tblDLCreditSubmission = value
                    FixuptblDLCreditSubmission(previousValue)
                    OnNavigationPropertyChanged("tblDLCreditSubmission")
                End If
            End Set
        End Property
        Private _tblDLCreditSubmission As tblDLCreditSubmission

        <DataMember()> _
        Public Property tblFunding As tblFunding
            Get
                Return _tblFunding
            End Get
            Set(value As tblFunding)
                If Not Object.ReferenceEquals(_tblFunding, value) Then
                    Dim previousValue = _tblFunding
                    _tblFunding = value
                    FixuptblFunding(previousValue)
                    OnNavigationPropertyChanged("tblFunding")
                End If
            End Set
        End Property
        Private _tblFunding As tblFunding

        <DataMember()> _
        Public Property tblLedgerCode As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                    Dim previousValue = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        <DataMember()> _
        Public Property tblVATCode As tblVATCode
            Get
                Return _tblVATCode
            End Get
            Set(value As tblVATCode)
                If Not Object.ReferenceEquals(_tblVATCode, value) Then
                    Dim previousValue = _tblVATCode
                    _tblVATCode = value
                    FixuptblVATCode(previousValue)
                    OnNavigationPropertyChanged("tblVATCode")
                End If
            End Set
        End Property
        Private _tblVATCode As tblVATCode

#End Region


#Region "Entity Framework Functions"

        ''' <summary>
        ''' Returns the CreditLineSubmission field directly, bypassing the property.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _creditLineSubmission
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "DL Credit Line Submission"
        End Function

        ''' <summary>
        ''' Lists the twelve scalar properties apart from the key CreditLineSubmission, and no
        ''' navigation properties. A new list is built on each call, so callers may change it
        ''' freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim DataBoundList As new List(Of String)

            DataBoundList.Add("TransID")
            DataBoundList.Add("TransLineNo")
            DataBoundList.Add("SourceType")
            DataBoundList.Add("SourceID")
            DataBoundList.Add("Vatcode")
            DataBoundList.Add("VatRate")
            DataBoundList.Add("GoodsValue")
            DataBoundList.Add("VatValue")
            DataBoundList.Add("Narrative")
            DataBoundList.Add("LedgerCodeID")
            DataBoundList.Add("Department")
            DataBoundList.Add("Funding")

            Return DataBoundList
        End Function

        ''' <summary>
        ''' Maps a foreign-key property name to the parent entity type it refers to. Names that are
        ''' not foreign keys, such as GoodsValue, fall to Case Else and return Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName as String) as System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' ToLower makes the match case-insensitive: "LedgerCodeID" becomes "ledgercodeid" and
            ' returns tblLedgerCode. A Nothing argument raises NullReferenceException here.
            Select Case ForeignKeyPropertyName.ToLower
                Case "department"
                    return Gettype(tblDepartment)
                Case "transid"
                    return Gettype(tblDLCreditSubmission)
                Case "funding"
                    return Gettype(tblFunding)
                Case "ledgercodeid"
                    return Gettype(tblLedgerCode)
                Case "vatcode"
                    return Gettype(tblVATCode)
                Case Else
                    return Nothing
            End Select
        End Function

        Public Function PluralEntityName() as String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblDLCreditLineSubmissions"
        End Function

        Public Function AddEntityToCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType as Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType as Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Produces a deep copy by a DataContract round trip rather than a member-wise copy. The
        ''' copy includes whatever is reachable through DataMember properties, such as attached
        ''' parents and their child collections.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Serializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblDLCreditLineSubmission))

            Using ms = new System.IO.MemoryStream()
                ' Writes this entity and its referenced graph to an in-memory buffer. IsReference
                ' keeps shared parents as single objects in the copy.
                Serializer.WriteObject(ms, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                ms.Position = 0
                ' Reading runs the OnDeserializing and OnDeserialized callbacks on the copy, so
                ' fixups are suppressed while it is built, and tracking is enabled on it
                ' afterwards.
                Return CType(Serializer.ReadObject(ms), tblDLCreditLineSubmission)
            End Using
        End Function


#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' Added and Deleted are left alone so a new row stays an insert and a deleted row
            ' stays a delete. Any other state, including Unchanged, becomes Modified.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Declared Private, yet still reachable by subscribers through the INotifyPropertyChanged
        ''' interface, because it implements that interface's event.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Serialized as a data member through this property, while the backing field carries
        ''' NonSerialized.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Set(value As ObjectChangeTracker)
                ' Unhooks the old tracker before replacing it, so that only the current tracker's
                ' transitions to Deleted clear this entity's navigation properties. This also
                ' keeps the entity from staying subscribed to a tracker it no longer uses.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
            Get
                ' Lazily creates a tracker on first access, so callers never receive Nothing. The
                ' handler is wired here as well, because the field is set directly and bypasses
                ' the setter.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
        End Property
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' A transition to Deleted detaches all parent references, which through the fixups removes
        ''' this line from each parent's collection. Other state changes are ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. Setters and fixups
        ''' read it to suspend the relationship upkeep while the serializer fills fields in its own
        ''' order.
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

        ''' <summary>
        ''' The serializer calls this before it assigns any member of this instance.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' The serializer calls this after all members are assigned, which ends the suppression
        ''' period.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ' Turns tracking on for every deserialized instance, including clones. From here on,
            ' fixups record original values and start tracking on newly attached parents.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through the navigation setter, so each parent's fixup removes this
        ''' line from that parent's collection. Foreign-key fields keep their values, because the
        ''' fixups copy a key only when a parent is present.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDepartment = Nothing
            Me.tblDLCreditSubmission = Nothing
            Me.tblFunding = Nothing
            Me.tblLedgerCode = Nothing
            Me.tblVATCode = Nothing
        End Sub


#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Called after _tblDepartment already holds the new value. It returns at once while
        ''' deserializing, so restored references do not add or remove items in collections that are
        ''' still being rebuilt.
        ''' </summary>
        Private Sub FixuptblDepartment(previousValue As tblDepartment)
            If IsDeserializing Then
                Return
            End If

            ' Detaches from the old parent first. The Contains check makes the call harmless when
            ' the old parent's collection no longer holds this line.
            If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLineSubmissions.Contains(Me) Then
                previousValue.tblDLCreditLineSubmissions.Remove(Me)
            End If

            If tblDepartment IsNot Nothing Then
                If Not tblDepartment.tblDLCreditLineSubmissions.Contains(Me) Then
                    ' The Contains guard stops duplicates when the parent's own collection fixup
                    ' has already added this line.
                    tblDepartment.tblDLCreditLineSubmissions.Add(Me)
                End If
                ' Copies the parent's key into the foreign key. Because the reference is already
                ' set and its key matches, the Department setter records the change without
                ' clearing tblDepartment. Setting the reference to Nothing skips this step, so
                ' Department keeps its old value.
                Department = tblDepartment.Department
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the reference is set back to the object stored as its original value, the
                ' entry is removed, so a change followed by its undo leaves nothing recorded.
                ' Otherwise the previous reference is handed to RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblDepartment") AndAlso ChangeTracker.OriginalValues("tblDepartment") Is tblDepartment Then
                    ChangeTracker.OriginalValues.Remove("tblDepartment")
                Else
                    ChangeTracker.RecordOriginalValue("tblDepartment", previousValue)
                End If
                ' A parent attached to a tracked line is put under tracking too, so its later
                ' changes are recorded as well.
                If tblDepartment IsNot Nothing AndAlso Not tblDepartment.ChangeTracker.ChangeTrackingEnabled Then
                    tblDepartment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same fixup steps as for tblDepartment, applied to the owning credit submission.
        ''' </summary>
        Private Sub FixuptblDLCreditSubmission(previousValue As tblDLCreditSubmission)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLineSubmissions.Contains(Me) Then
                previousValue.tblDLCreditLineSubmissions.Remove(Me)
            End If

            If tblDLCreditSubmission IsNot Nothing Then
                If Not tblDLCreditSubmission.tblDLCreditLineSubmissions.Contains(Me) Then
                    tblDLCreditSubmission.tblDLCreditLineSubmissions.Add(Me)
                End If
                ' Setting TransID here also goes through its setter, whose key check passes
                ' because the reference was assigned just before this call.
                TransID = tblDLCreditSubmission.TransID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblDLCreditSubmission") AndAlso ChangeTracker.OriginalValues("tblDLCreditSubmission") Is tblDLCreditSubmission Then
                    ChangeTracker.OriginalValues.Remove("tblDLCreditSubmission")
                Else
                    ChangeTracker.RecordOriginalValue("tblDLCreditSubmission", previousValue)
                End If
                If tblDLCreditSubmission IsNot Nothing AndAlso Not tblDLCreditSubmission.ChangeTracker.ChangeTrackingEnabled Then
                    tblDLCreditSubmission.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same fixup steps as for tblDepartment, applied to tblFunding and the Funding foreign
        ''' key.
        ''' </summary>
        Private Sub FixuptblFunding(previousValue As tblFunding)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLineSubmissions.Contains(Me) Then
                previousValue.tblDLCreditLineSubmissions.Remove(Me)
            End If

            If tblFunding IsNot Nothing Then
                If Not tblFunding.tblDLCreditLineSubmissions.Contains(Me) Then
                    tblFunding.tblDLCreditLineSubmissions.Add(Me)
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
        ''' Same fixup steps as for tblDepartment, applied to tblLedgerCode.
        ''' </summary>
        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLineSubmissions.Contains(Me) Then
                previousValue.tblDLCreditLineSubmissions.Remove(Me)
            End If

            If tblLedgerCode IsNot Nothing Then
                If Not tblLedgerCode.tblDLCreditLineSubmissions.Contains(Me) Then
                    tblLedgerCode.tblDLCreditLineSubmissions.Add(Me)
                End If
                ' The parent property is spelled LedgerCodeId while the foreign key here is
                ' LedgerCodeID. Both are the same Guid, so the setter's comparison finds a match.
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
        ''' Same fixup steps as for tblDepartment, applied to tblVATCode and the Vatcode foreign
        ''' key.
        ''' </summary>
        Private Sub FixuptblVATCode(previousValue As tblVATCode)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblDLCreditLineSubmissions.Contains(Me) Then
                previousValue.tblDLCreditLineSubmissions.Remove(Me)
            End If

            If tblVATCode IsNot Nothing Then
                If Not tblVATCode.tblDLCreditLineSubmissions.Contains(Me) Then
                    tblVATCode.tblDLCreditLineSubmissions.Add(Me)
                End If
                ' Copies the parent's VATCode into Vatcode, and the Vatcode setter keeps the
                ' reference because the two values now match.
                Vatcode = tblVATCode.VATCode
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
