' Holds one teacher pay claim row as a self-tracking entity, with a Guid key, money and date
' columns, and four navigation references whose keys are kept in step with them. Each scalar
' setter ignores an equal value, passes the old value to the ChangeTracker and then calls
' OnPropertyChanged, which marks the entity Modified unless it is Added or Deleted. Setting a
' navigation property runs its Fixup method, which moves this claim between the parents'
' tblTeacherPayClaims collections, copies the parent's key and records the previous reference.
' Setting a key that disagrees with the loaded parent drops that parent, and none of this rewiring
' happens while IsDeserializing is set.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference:=True makes the data contract serializer keep object identity, so a parent whose
''' claim collection points back to this object is written once and not followed in a loop. The
''' KnownType entries let the four related types be read back through the navigation members.
''' </summary>
<Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblContact))> _
    <KnownType(GetType(tblLedgerCode))> _
    <KnownType(GetType(tblPayScale))> _
    <KnownType(GetType(tblTeacher))> _
    Public Class tblTeacherPayClaim
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"

        ''' <summary>
        ''' Primary key. A different value is refused with InvalidOperationException once tracking
        ''' is enabled and the state is anything but Added. Assigning the current value is always
        ''' allowed because the equality check comes first. EntityKey returns this same field.
        ''' </summary>
        <DataMember()> _
        Public Property TeacherPayClaim() As Guid
            Get
                Return _teacherPayClaim
            End Get
            Set(ByVal value As Guid)
                If _teacherPayClaim <> value Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TeacherPayClaim' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _teacherPayClaim = value
                    OnPropertyChanged("TeacherPayClaim")
                End If
            End Set
        End Property
        Private _teacherPayClaim As Guid

        <DataMember()> _
        Public Property SourceType() As Byte
            Get
                Return _sourceType
            End Get
            Set(ByVal value As Byte)
                ' Every scalar setter keeps this order: return on an equal value, hand the old
                ' value to RecordOriginalValue, store the new value, then call OnPropertyChanged.
                ' The old value has to be captured before the field is overwritten.
                If _sourceType <> value Then
                    ChangeTracker.RecordOriginalValue("SourceType", _sourceType)
                    _sourceType = value
                    OnPropertyChanged("SourceType")
                End If
            End Set
        End Property
        Private _sourceType As Byte

        <DataMember()> _
        Public Property SourceID() As Guid
            Get
                Return _sourceID
            End Get
            Set(ByVal value As Guid)
                If _sourceID <> value Then
                    ChangeTracker.RecordOriginalValue("SourceID", _sourceID)
                    _sourceID = value
                    OnPropertyChanged("SourceID")
                End If
            End Set
        End Property
        Private _sourceID As Guid

        <DataMember()> _
        Public Property TeacherID() As Guid
            Get
                Return _teacherID
            End Get
            Set(ByVal value As Guid)
                If _teacherID <> value Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    ' Outside deserialization, a loaded tblTeacher whose TeacherID differs from
                    ' the new value is dropped, which runs FixuptblTeacher and takes this claim
                    ' out of that teacher's collection. When FixuptblTeacher itself assigns
                    ' TeacherID from the teacher, the IDs match and the teacher stays. During
                    ' deserialization the reference is left alone, so a teacher already read in is
                    ' not discarded before the key arrives.
                    If Not IsDeserializing Then
                        If tblTeacher IsNot Nothing AndAlso tblTeacher.TeacherID <> value Then
                            tblTeacher = Nothing
                        End If
                    End If
                    _teacherID = value
                    OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property
        Private _teacherID As Guid

        <DataMember()> _
        Public Property PayClaimProcessed() As Nullable(Of Date)
            Get
                Return _payClaimProcessed
            End Get
            Set(ByVal value As Nullable(Of Date))
                ' Object.Equals compares the nullable dates by value, so Nothing to Nothing counts
                ' as unchanged and Nothing to a date counts as a change.
                If Not Object.Equals(_payClaimProcessed, value) Then
                    ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)
                    _payClaimProcessed = value
                    OnPropertyChanged("PayClaimProcessed")
                End If
            End Set
        End Property
        Private _payClaimProcessed As Nullable(Of Date)

        <DataMember()> _
        Public Property STDPay() As Decimal
            Get
                Return _sTDPay
            End Get
            Set(ByVal value As Decimal)
                If _sTDPay <> value Then
                    ChangeTracker.RecordOriginalValue("STDPay", _sTDPay)
                    _sTDPay = value
                    OnPropertyChanged("STDPay")
                End If
            End Set
        End Property
        Private _sTDPay As Decimal

        <DataMember()>
        Public Property SundryPay() As Decimal
            Get
                Return _sundryPay
            End Get
            Set(ByVal value As Decimal)
                If _sundryPay <> value Then
                    ChangeTracker.RecordOriginalValue("SundryPay", _sundryPay)
                    _sundryPay = value
                    OnPropertyChanged("SundryPay")
                End If
            End Set
        End Property
        Private _sundryPay As Decimal

        <DataMember()> _
        Public Property BackPay() As Decimal
            Get
                Return _backPay
            End Get
            Set(ByVal value As Decimal)
                If _backPay <> value Then
                    ChangeTracker.RecordOriginalValue("BackPay", _backPay)
                    _backPay = value
                    OnPropertyChanged("BackPay")
                End If
            End Set
        End Property
        Private _backPay As Decimal

        <DataMember()> _
        Public Property SickPay() As Decimal
            Get
                Return _sickPay
            End Get
            Set(ByVal value As Decimal)
                If _sickPay <> value Then
                    ChangeTracker.RecordOriginalValue("SickPay", _sickPay)
                    _sickPay = value
                    OnPropertyChanged("SickPay")
                End If
            End Set
        End Property
        Private _sickPay As Decimal

        <DataMember()> _
        Public Property Expenses() As Decimal
            Get
                Return _expenses
            End Get
            Set(ByVal value As Decimal)
                If _expenses <> value Then
                    ChangeTracker.RecordOriginalValue("Expenses", _expenses)
                    _expenses = value
                    OnPropertyChanged("Expenses")
                End If
            End Set
        End Property
        Private _expenses As Decimal

        <DataMember()> _
        Public Property VAT() As Decimal
            Get
                Return _vAT
            End Get
            Set(ByVal value As Decimal)
                If _vAT <> value Then
                    ChangeTracker.RecordOriginalValue("VAT", _vAT)
                    _vAT = value
                    OnPropertyChanged("VAT")
                End If
            End Set
        End Property
        Private _vAT As Decimal

        <DataMember()> _
        Public Property PayScalePoint() As Byte
            Get
                Return _payScalePoint
            End Get
            Set(ByVal value As Byte)
                If _payScalePoint <> value Then
                    ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
                    _payScalePoint = value
                    OnPropertyChanged("PayScalePoint")
                End If
            End Set
        End Property
        Private _payScalePoint As Byte

        <DataMember()> _
        Public Property PayScale() As Nullable(Of Guid)
            Get
                Return _payScale
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_payScale, value) Then
                    ChangeTracker.RecordOriginalValue("PayScale", _payScale)
                    ' Clearing tblPayScale here re-enters this setter through FixuptblPayScale,
                    ' which sets PayScale to Nothing before this call stores value. Example:
                    ' PayScale is A with its parent loaded and is set to B. The inner call records
                    ' A and stores Nothing, then the outer assignment stores B, so B wins and the
                    ' parent reference is gone.
                    If Not IsDeserializing Then
                        If tblPayScale IsNot Nothing AndAlso Not Object.Equals(tblPayScale.PayScale, value) Then
                            tblPayScale = Nothing
                        End If
                    End If
                    _payScale = value
                    OnPropertyChanged("PayScale")
                End If
            End Set
        End Property
        Private _payScale As Nullable(Of Guid)

        <DataMember()>
        Public Property Duration() As Short
            Get
                Return _duration
            End Get
            Set(ByVal value As Short)
                If _duration <> value Then
                    ChangeTracker.RecordOriginalValue("Duration", _duration)
                    _duration = value
                    OnPropertyChanged("Duration")
                End If
            End Set
        End Property
        Private _duration As Short

        <DataMember()> _
        Public Property LedgerCode() As Guid
            Get
                Return _ledgerCode
            End Get
            Set(ByVal value As Guid)
                If _ledgerCode <> value Then
                    ChangeTracker.RecordOriginalValue("LedgerCode", _ledgerCode)
                    If Not IsDeserializing Then
                        ' A loaded ledger code with a different LedgerCodeId is dropped.
                        ' FixuptblLedgerCode has no reset branch, so it does not touch LedgerCode,
                        ' and the new value is simply stored afterwards.
                        If tblLedgerCode IsNot Nothing AndAlso tblLedgerCode.LedgerCodeId <> value Then
                            tblLedgerCode = Nothing
                        End If
                    End If
                    _ledgerCode = value
                    OnPropertyChanged("LedgerCode")
                End If
            End Set
        End Property
        Private _ledgerCode As Guid

        <DataMember()> _
        Public Property PayClaimDate() As Date
            Get
                Return _payClaimDate
            End Get
            Set(ByVal value As Date)
                If _payClaimDate <> value Then
                    ChangeTracker.RecordOriginalValue("PayClaimDate", _payClaimDate)
                    _payClaimDate = value
                    OnPropertyChanged("PayClaimDate")
                End If
            End Set
        End Property
        Private _payClaimDate As Date

        <DataMember()> _
        Public Property VenueContactID() As Nullable(Of Guid)
            Get
                Return _venueContactID
            End Get
            Set(ByVal value As Nullable(Of Guid))
                If Not Object.Equals(_venueContactID, value) Then
                    ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                    ' Works like PayScale: dropping tblContact re-enters this setter with Nothing
                    ' through FixuptblContact, and the outer assignment that follows then stores
                    ' the requested value. Object.Equals makes a Nothing value mismatch any loaded
                    ' contact, so setting VenueContactID to Nothing also drops the contact.
                    If Not IsDeserializing Then
                        If tblContact IsNot Nothing AndAlso Not Object.Equals(tblContact.ContactID, value) Then
                            tblContact = Nothing
                        End If
                    End If
                    _venueContactID = value
                    OnPropertyChanged("VenueContactID")
                End If
            End Set
        End Property
        Private _venueContactID As Nullable(Of Guid)

#End Region
#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                ' Compared by reference, not by value, so assigning a different instance with
                ' equal data still runs the fixup. The field is stored before FixuptblContact
                ' runs, because the fixup reads Me.tblContact as the new parent and gets the old
                ' one only as previousValue.
                If Not Object.ReferenceEquals(_tblContact, value) Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property
        Private _tblContact As tblContact

        <DataMember()> _
        Public Property tblLedgerCode() As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(ByVal value As tblLedgerCode)
                ' Same sequence as tblContact: store, fix up both ends with the old reference,
                ' then raise PropertyChanged without touching the tracker state.
                If Not Object.ReferenceEquals(_tblLedgerCode, value) Then
                    Dim previousValue As tblLedgerCode = _tblLedgerCode
                    _tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        <DataMember()> _
        Public Property tblPayScale() As tblPayScale
            Get
                Return _tblPayScale
            End Get
            Set(ByVal value As tblPayScale)
                ' Same sequence as tblContact, with FixuptblPayScale keeping PayScale in step with
                ' the new reference.
                If Not Object.ReferenceEquals(_tblPayScale, value) Then
                    Dim previousValue As tblPayScale = _tblPayScale
                    _tblPayScale = value
                    FixuptblPayScale(previousValue)
                    OnNavigationPropertyChanged("tblPayScale")
                End If
            End Set
        End Property
        Private _tblPayScale As tblPayScale

        <DataMember()> _
        Public Property tblTeacher() As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(ByVal value As tblTeacher)
                ' Same sequence as tblContact, with FixuptblTeacher keeping TeacherID in step with
                ' the new reference.
                If Not Object.ReferenceEquals(_tblTeacher, value) Then
                    Dim previousValue As tblTeacher = _tblTeacher
                    _tblTeacher = value
                    FixuptblTeacher(previousValue)
                    OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set
        End Property
        Private _tblTeacher As tblTeacher

#End Region

        ''' <summary>
        ''' Each assignment goes through its setter, so the equality guards turn the default-valued
        ''' ones into no-ops. For example, BackPay 0 equals the field's initial 0 and raises
        ''' nothing. Only TeacherPayClaim receives a real change, a fresh Guid, and it passes the
        ''' key check only if the new tracker is not enabled or is in Added.
        ''' </summary>
        Sub New()
            Me.TeacherPayClaim = System.Guid.NewGuid
            Me.LedgerCode = CType(Nothing, Guid)
            Me.BackPay = CType(0, Decimal)
            Me.Duration = CType(0, Short)
            Me.Expenses = CType(0, Decimal)
            Me.PayScale = CType(Nothing, Nullable(Of Guid))
            Me.PayScalePoint = CType(0, Byte)
            Me.SickPay = CType(0, Decimal)
            Me.SourceID = CType(Nothing, Guid)
            Me.SourceType = CType(0, Byte)
            Me.STDPay = CType(0, Decimal)
            Me.SundryPay = CType(0, Decimal)
            Me.TeacherID = CType(Nothing, Guid)
            Me.VAT = CType(0, Decimal)
            Me.PayClaimProcessed = CType(Nothing, Nullable(Of Date))
        End Sub

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._teacherPayClaim
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Pay Claim"
        End Function
        ''' <summary>
        ''' Builds a new list on each call, in declaration order, with every scalar column except
        ''' the TeacherPayClaim key. Navigation properties and ChangeTracker are not included.
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim _tmp As New List(Of String)
            _tmp.Add("SourceType")
            _tmp.Add("SourceID")
            _tmp.Add("TeacherID")
            _tmp.Add("PayClaimProcessed")
            _tmp.Add("STDPay")
            _tmp.Add("SundryPay")
            _tmp.Add("BackPay")
            _tmp.Add("SickPay")
            _tmp.Add("Expenses")
            _tmp.Add("VAT")
            _tmp.Add("PayScalePoint")
            _tmp.Add("PayScale")
            _tmp.Add("Duration")
            _tmp.Add("LedgerCode")
            _tmp.Add("PayClaimDate")
            _tmp.Add("VenueContactID")
            Return _tmp
        End Function
        ''' <summary>
        ''' Maps a foreign key property name to the type of the parent it refers to, matched
        ''' case-insensitively through ToLower. For example, "TeacherID" becomes "teacherid" and
        ''' yields tblTeacher. Any other name, including plain columns such as STDPay, returns
        ''' Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "venuecontactid" : Return GetType(tblContact)
                Case "ledgercode" : Return GetType(tblLedgerCode)
                Case "payscale" : Return GetType(tblPayScale)
                Case "teacherid" : Return GetType(tblTeacher)
            End Select
            Return Nothing
        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherPayClaims"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim Entitytype As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim Entitytype As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Copies the object by writing it to an in-memory stream with DataContractSerializer and
        ''' reading it back. Position must be reset to 0, or ReadObject would start at the end of
        ''' the stream. Every DataMember is copied, including ChangeTracker and the reachable
        ''' navigation objects, and OnDeserializedMethod on the copy enables its tracking.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim _serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblTeacherPayClaim))
            Using MemoryStream As New System.IO.MemoryStream
                _serializer.WriteObject(MemoryStream, Me)
                MemoryStream.Position = 0
                Return CType(_serializer.ReadObject(MemoryStream), tblTeacherPayClaim)
            End Using
        End Function

#Region "ChangeTracking"


        ''' <summary>
        ''' Created on first access, so every setter can use the tracker without a null check. The
        ''' setter unhooks ObjectStateChanging from the old tracker before hooking the new one, so
        ''' only the current tracker can trigger the delete handling. After a Nothing assignment,
        ''' the next get creates a fresh tracker.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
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
        ''' NonSerialized keeps the field out of field-based serialization under Serializable. Data
        ''' contract serialization carries the tracker through the DataMember property instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the tracker moves to Deleted, all four navigation references are cleared. Through
        ''' the fixups, this removes the claim from each parent's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
#Region "INotifyPropertyChanged Members"
        Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Any scalar change moves the entity to Modified, except that Added and Deleted are kept.
        ''' This way a new row stays Added and a deleted row stays Deleted.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Unlike OnPropertyChanged, this leaves ChangeTracker.State alone. A navigation change
        ''' marks the entity Modified only through the key property its fixup assigns.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region
#Region "Serialization"

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks. The fixups and the
        ''' key setters check it so that objects still being read are not rewired.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As System.Runtime.Serialization.StreamingContext)
            IsDeserializing = True
        End Sub
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As System.Runtime.Serialization.StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on after every deserialization, Clone included. Afterwards, a
            ' changed TeacherPayClaim throws unless the state is Added.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Private _isDeserializing As Boolean

#End Region

        ''' <summary>
        ''' Each assignment runs the matching fixup, so this claim leaves all four parent
        ''' collections. VenueContactID and PayScale are reset to Nothing, while TeacherID and
        ''' LedgerCode keep their Guids because those fixups have no reset branch.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblContact = Nothing
            Me.tblLedgerCode = Nothing
            Me.tblPayScale = Nothing
            Me.tblTeacher = Nothing
        End Sub
#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the contact link consistent. It removes this claim from the old
        ''' contact's collection, adds it to the new one at most once (Contains prevents a
        ''' duplicate), and copies ContactID into VenueContactID. skipKeys True would leave
        ''' VenueContactID untouched when the contact is cleared, but the property setter passes the
        ''' default False.
        ''' </summary>
        Private Sub FixuptblContact(previousValue As tblContact, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayClaims.Contains(Me) Then
                previousValue.tblTeacherPayClaims.Remove(Me)
            End If
            If Me.tblContact IsNot Nothing Then
                If Not Me.tblContact.tblTeacherPayClaims.Contains(Me) Then
                    Me.tblContact.tblTeacherPayClaims.Add(Me)
                End If
                Me.VenueContactID = Me.tblContact.ContactID
            ElseIf Not skipKeys Then
                Me.VenueContactID = CType(Nothing, Nullable(Of Guid))
            End If
            ' If the reference has returned to the one stored as original, the entry is removed so
            ' the link no longer counts as changed; otherwise previousValue is passed to
            ' RecordOriginalValue. Example: contact A is set to B, then back to A. The second
            ' fixup finds A stored and drops the entry.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is Me.tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                ' A newly attached contact that is not yet tracking gets StartTracking, so related
                ' objects are tracked along with this claim.
                If Me.tblContact IsNot Nothing AndAlso Not Me.tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblContact, but clearing the reference does not reset LedgerCode, so
        ''' the Guid of the last ledger code stays in place.
        ''' </summary>
        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayClaims.Contains(Me) Then
                previousValue.tblTeacherPayClaims.Remove(Me)
            End If
            If Me.tblLedgerCode IsNot Nothing Then
                If Not Me.tblLedgerCode.tblTeacherPayClaims.Contains(Me) Then
                    Me.tblLedgerCode.tblTeacherPayClaims.Add(Me)
                End If
                Me.LedgerCode = Me.tblLedgerCode.LedgerCodeId
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblContact, applied to tblPayScale and the PayScale key. With
        ''' skipKeys False, a cleared pay scale sets PayScale to Nothing.
        ''' </summary>
        Private Sub FixuptblPayScale(previousValue As tblPayScale, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayClaims.Contains(Me) Then
                previousValue.tblTeacherPayClaims.Remove(Me)
            End If
            If Me.tblPayScale IsNot Nothing Then
                If Not Me.tblPayScale.tblTeacherPayClaims.Contains(Me) Then
                    Me.tblPayScale.tblTeacherPayClaims.Add(Me)
                End If
                Me.PayScale = Me.tblPayScale.PayScale
            ElseIf Not skipKeys Then
                Me.PayScale = CType(Nothing, Nullable(Of Guid))
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso ChangeTracker.OriginalValues("tblPayScale") Is Me.tblPayScale Then
                    ChangeTracker.OriginalValues.Remove("tblPayScale")
                Else
                    ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)
                End If
                If Me.tblPayScale IsNot Nothing AndAlso Not Me.tblPayScale.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblPayScale.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Moves this claim between teachers' tblTeacherPayClaims collections and copies TeacherID
        ''' from the new teacher. Clearing the teacher leaves TeacherID as it was. Original-value
        ''' handling and StartTracking follow FixuptblContact.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayClaims.Contains(Me) Then
                previousValue.tblTeacherPayClaims.Remove(Me)
            End If
            If Me.tblTeacher IsNot Nothing Then
                If Not Me.tblTeacher.tblTeacherPayClaims.Contains(Me) Then
                    Me.tblTeacher.tblTeacherPayClaims.Add(Me)
                End If
                Me.TeacherID = Me.tblTeacher.TeacherID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is Me.tblTeacher Then
                    ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If
                If Me.tblTeacher IsNot Nothing AndAlso Not Me.tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblTeacher.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
