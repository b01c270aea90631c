' Represents one teacher payment as a change-tracked, serializable entity with scalar payment
' fields and two parent associations: tblTeacher through TeacherID and tblLedgerCode through
' LedgerCode. Scalar setters give their old values to the ObjectChangeTracker and mark the entity
' Modified. Each navigation setter calls its own fixup, which moves this payment between the
' parents' tblTeacherPayments collections and copies the parent key into the matching foreign key.
' PayAuthorizedBy is a plain Guid with no navigation behind it. Fixups pause while IsDeserializing
' is set, deserialization ends by enabling tracking, and a transition to Deleted detaches both
' parents.
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System
Imports System.Data


Namespace Models
#Region "POCO Classes"

    ''' <summary>
    ''' With IsReference:=True, a teacher or ledger code that lists this payment in its own
    ''' collection is written once and referenced thereafter, so the two-way links survive
    ''' serialization. The KnownType attributes admit both parent types into the graph.
    ''' </summary>
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblLedgerCode))> _
    <KnownType(GetType(tblTeacher))> _
    <Serializable()> _
    Public Class tblTeacherPayment
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' Key of the payment: any real change fails with InvalidOperationException while tracking
        ''' is enabled and the state is not Added. The constructor also sets it through this setter.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property PaymentID As Global.System.Guid
            Get
                Return _paymentID
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_paymentID, value)) Then
                    If ((ChangeTracker.ChangeTrackingEnabled) AndAlso (ChangeTracker.State <> ObjectState.Added)) Then
                        Throw New Global.System.InvalidOperationException("The property 'PaymentID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._paymentID = value
                    Me.OnPropertyChanged("PaymentID")
                End If
            End Set
        End Property
        Private _paymentID As Global.System.Guid

        ''' <summary>
        ''' Foreign key to tblTeacher. Outside deserialization, a new key that does not equal the
        ''' attached teacher's TeacherID unhooks that teacher: setting tblTeacher to Nothing runs
        ''' FixuptblTeacher, which takes this payment out of the teacher's tblTeacherPayments.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property TeacherID As Global.System.Guid
            Get
                Return _teacherID
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_teacherID, value)) Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    If (Not IsDeserializing) Then
                        If (Me.tblTeacher IsNot Nothing AndAlso Not Object.Equals(Me.tblTeacher.TeacherID, value)) Then
                            Me.tblTeacher = Nothing
                        End If
                    End If
                    Me._teacherID = value
                    Me.OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property
        Private _teacherID As Global.System.Guid

        <DataMember()> _
        Public Overloads Property PayDueDate As Global.System.DateTime
            Get
                Return _payDueDate
            End Get
            Set(value As Global.System.DateTime)
                If (Not Object.Equals(_payDueDate, value)) Then
                    ChangeTracker.RecordOriginalValue("PayDueDate", _payDueDate)
                    Me._payDueDate = value
                    Me.OnPropertyChanged("PayDueDate")
                End If
            End Set
        End Property
        Private _payDueDate As Global.System.DateTime

        ''' <summary>
        ''' Holds a Guid like the foreign keys, but it has no navigation property, no mismatch check
        ''' and no entry in GetParentEntityType.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property PayAuthorizedBy As Global.System.Guid
            Get
                Return _payAuthorizedBy
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_payAuthorizedBy, value)) Then
                    ChangeTracker.RecordOriginalValue("PayAuthorizedBy", _payAuthorizedBy)
                    Me._payAuthorizedBy = value
                    Me.OnPropertyChanged("PayAuthorizedBy")
                End If
            End Set
        End Property
        Private _payAuthorizedBy As Global.System.Guid

        <DataMember()> _
        Public Overloads Property PayAuthorizedDate As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _payAuthorizedDate
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                If (Not Object.Equals(_payAuthorizedDate, value)) Then
                    ChangeTracker.RecordOriginalValue("PayAuthorizedDate", _payAuthorizedDate)
                    Me._payAuthorizedDate = value
                    Me.OnPropertyChanged("PayAuthorizedDate")
                End If
            End Set
        End Property
        Private _payAuthorizedDate As Global.System.Nullable(Of Global.System.DateTime)

        <DataMember()> _
        Public Overloads Property PayProcessed As Global.System.Nullable(Of Global.System.DateTime)
            Get
                Return _payProcessed
            End Get
            Set(value As Global.System.Nullable(Of Global.System.DateTime))
                If (Not Object.Equals(_payProcessed, value)) Then
                    ChangeTracker.RecordOriginalValue("PayProcessed", _payProcessed)
                    Me._payProcessed = value
                    Me.OnPropertyChanged("PayProcessed")
                End If
            End Set
        End Property
        Private _payProcessed As Global.System.Nullable(Of Global.System.DateTime)

        ''' <summary>
        ''' PayType is a Byte, so converting a larger integer such as 300 into it raises
        ''' OverflowException before the setter body runs.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property PayType As Global.System.Byte
            Get
                Return _payType
            End Get
            Set(value As Global.System.Byte)
                If (Not Object.Equals(_payType, value)) Then
                    ChangeTracker.RecordOriginalValue("PayType", _payType)
                    Me._payType = value
                    Me.OnPropertyChanged("PayType")
                End If
            End Set
        End Property
        Private _payType As Global.System.Byte

        <DataMember()> _
        Public Overloads Property Notes As Global.System.String
            Get
                Return _notes
            End Get
            Set(value As Global.System.String)
                If (Not Object.Equals(_notes, value)) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    Me._notes = value
                    Me.OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        Private _notes As Global.System.String

        ''' <summary>
        ''' Decimal equality ignores scale, so assigning 10.00 when 10.0 is stored counts as equal
        ''' and is a no-op with no record or notification.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property PayAmount As Global.System.Decimal
            Get
                Return _payAmount
            End Get
            Set(value As Global.System.Decimal)
                If (Not Object.Equals(_payAmount, value)) Then
                    ChangeTracker.RecordOriginalValue("PayAmount", _payAmount)
                    Me._payAmount = value
                    Me.OnPropertyChanged("PayAmount")
                End If
            End Set
        End Property
        Private _payAmount As Global.System.Decimal

        ''' <summary>
        ''' Foreign key to tblLedgerCode, checked against the attached ledger code's LedgerCodeId. A
        ''' differing value detaches the ledger code through its fixup, except while deserializing.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property LedgerCode As Global.System.Guid
            Get
                Return _ledgerCode
            End Get
            Set(value As Global.System.Guid)
                If (Not Object.Equals(_ledgerCode, value)) Then
                    ChangeTracker.RecordOriginalValue("LedgerCode", _ledgerCode)
                    If (Not IsDeserializing) Then
                        If (Me.tblLedgerCode IsNot Nothing AndAlso Not Object.Equals(Me.tblLedgerCode.LedgerCodeId, value)) Then
                            Me.tblLedgerCode = Nothing
                        End If
                    End If
                    Me._ledgerCode = value
                    Me.OnPropertyChanged("LedgerCode")
                End If
            End Set
        End Property
        Private _ledgerCode As Global.System.Guid

        #End Region
        #Region "Navigation Properties"

        ''' <summary>
        ''' Storing the field before FixuptblLedgerCode matters. The fixup writes LedgerCodeId back
        ''' through the LedgerCode setter, which then finds a matching navigation instead of nulling
        ''' the one just assigned.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property tblLedgerCode As tblLedgerCode
            Get
                Return _tblLedgerCode
            End Get
            Set(value As tblLedgerCode)
                If (Not Object.ReferenceEquals(_tblLedgerCode, value)) Then
                    Dim previousValue As tblLedgerCode = Me._tblLedgerCode
                    Me._tblLedgerCode = value
                    FixuptblLedgerCode(previousValue)
                    Me.OnNavigationPropertyChanged("tblLedgerCode")
                End If
            End Set
        End Property
        Private _tblLedgerCode As tblLedgerCode

        ''' <summary>
        ''' Uses the same ordering as tblLedgerCode: field first, then FixuptblTeacher, then the
        ''' change notification.
        ''' </summary>
        <DataMember()> _
        Public Overloads Property tblTeacher As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(value As tblTeacher)
                If (Not Object.ReferenceEquals(_tblTeacher, value)) Then
                    Dim previousValue As tblTeacher = Me._tblTeacher
                    Me._tblTeacher = value
                    FixuptblTeacher(previousValue)
                    Me.OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set
        End Property
        Private _tblTeacher As tblTeacher

        #End Region
        #Region "ChangeTracking"

        ''' <summary>
        ''' Every scalar setter, including one run from a fixup, lands here. A state other than
        ''' Added or Deleted becomes Modified before PropertyChanged is raised.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As Global.System.String)
            If ((ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged for a navigation only. The state is untouched because the fixups
        ''' record the association change as an original value.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Lazily creates a tracker on first access and keeps HandleObjectStateChanging subscribed
        ''' to the current one. Assigning Nothing unsubscribes, and the next read creates a fresh
        ''' tracker.
        ''' </summary>
        <DataMember()> _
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
        ''' Skipped by binary serialization; the data-contract path carries the tracker through the
        ''' ChangeTracker DataMember property.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Acts only on a transition to Deleted; other state changes pass through with no effect on
        ''' the associations.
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
        ''' Set before members are read, so setting tblTeacher, tblLedgerCode and their keys from
        ''' the stream runs no fixups and no mismatch checks.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' After reading, fixups resume and tracking is switched on, so a deserialized or cloned
        ''' payment records its later edits.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Nulls both parents through their setters. Each fixup then removes this payment from the
        ''' parent's tblTeacherPayments and, while tracking is on, records the previous parent.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblLedgerCode = Nothing
            Me.tblTeacher = Nothing
        End Sub

        #End Region
        #Region "Association Fixup"

        ''' <summary>
        ''' Moves this payment from the previous ledger code's tblTeacherPayments to the new one's,
        ''' skipping the add when it is already there, and copies LedgerCodeId into LedgerCode. When
        ''' the navigation becomes Nothing, only the removal happens and LedgerCode keeps its value.
        ''' </summary>
        Private Sub FixuptblLedgerCode(previousValue As tblLedgerCode)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayments.Contains(Me) Then
                previousValue.tblTeacherPayments.Remove(Me)
            End If
            If Me.tblLedgerCode IsNot Nothing Then
                If Not Me.tblLedgerCode.tblTeacherPayments.Contains(Me) Then
                    Me.tblLedgerCode.tblTeacherPayments.Add(Me)
                End If
                Me.LedgerCode = Me.tblLedgerCode.LedgerCodeId
            End If
            ' Original-value bookkeeping: going from ledger code L1 to L2 records L1. Going back
            ' to L1 finds the stored L1 matching the current navigation and deletes the entry
            ' rather than recording L2.
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLedgerCode") AndAlso ChangeTracker.OriginalValues("tblLedgerCode") Is Me.tblLedgerCode Then
                    ChangeTracker.OriginalValues.Remove("tblLedgerCode")
                Else
                    ChangeTracker.RecordOriginalValue("tblLedgerCode", previousValue)
                End If
                ' A ledger code attached while this payment is tracked gets StartTracking if it is
                ' not yet tracked, so both sides record changes.
                If Me.tblLedgerCode IsNot Nothing AndAlso Not Me.tblLedgerCode.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblLedgerCode.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Teacher counterpart of FixuptblLedgerCode, with TeacherID as the copied key. The same
        ''' add, remove and original-value rules apply.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherPayments.Contains(Me) Then
                previousValue.tblTeacherPayments.Remove(Me)
            End If
            If Me.tblTeacher IsNot Nothing Then
                If Not Me.tblTeacher.tblTeacherPayments.Contains(Me) Then
                    Me.tblTeacher.tblTeacherPayments.Add(Me)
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

        ''' <summary>
        ''' Initial values pass through the setters, so equality checks, original-value recording
        ''' and notifications run for each. PaymentID gets a new Guid per instance, and PayDueDate
        ''' keeps the full current time, not just the date.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.PaymentID = System.Guid.NewGuid
            Me.TeacherID = Nothing
            Me.PayDueDate = DateTime.Now
            Me.PayAuthorizedBy = Nothing
            Me.PayAuthorizedDate = Nothing
            Me.PayProcessed = Nothing
            Me.PayType = 1
            Me.Notes = ""
            Me.PayAmount = 0
            Me.LedgerCode = Nothing
        End Sub

        ''' <summary>
        ''' Returns the _paymentID field, the same value that PaymentID exposes.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _paymentID
        End Function

        ''' <summary>
        ''' Returns a fixed label for this entity kind, independent of any field value.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Payment"
        End Function

        ''' <summary>
        ''' Returns a fresh list on each call naming the nine non-key scalar properties in
        ''' declaration order. PaymentID and the two navigations are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of System.String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim sPropList = New List(Of String)
            sPropList.Add("TeacherID")
            sPropList.Add("PayDueDate")
            sPropList.Add("PayAuthorizedBy")
            sPropList.Add("PayAuthorizedDate")
            sPropList.Add("PayProcessed")
            sPropList.Add("PayType")
            sPropList.Add("Notes")
            sPropList.Add("PayAmount")
            sPropList.Add("LedgerCode")
            Return sPropList
        End Function

        ''' <summary>
        ''' Case-insensitive lookup of a parent type from a foreign-key name: "LedgerCode" gives
        ''' tblLedgerCode, "TeacherID" gives tblTeacher, and anything else, such as
        ''' "PayAuthorizedBy", gives Nothing. A Nothing argument fails on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "ledgercode"
                    Return GetType(tblLedgerCode)
                Case "teacherid"
                    Return GetType(tblTeacher)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As System.String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherPayments"
        End Function

        ''' <summary>
        ''' Always returns False and changes nothing; this entity has no child collection to add to.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As System.Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Likewise always returns False, since there is no child collection to remove from.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As System.Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Copies the payment by writing it to a MemoryStream with a DataContractSerializer and
        ''' reading it back. Related teacher and ledger code objects reachable through DataMember
        ''' properties are copied with it, and the copy comes back tracking.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim mySerializer = New System.Runtime.Serialization.DataContractSerializer(GetType(tblTeacherPayment))
            Using stream = New System.IO.MemoryStream
                mySerializer.WriteObject(stream, Me)
                ' Rewinding to position 0 is needed because WriteObject leaves the stream at its
                ' end, where ReadObject would find nothing to read.
                stream.Position = 0
                Return DirectCast(mySerializer.ReadObject(stream), tblTeacherPayment)
            End Using
        End Function

    End Class

#End Region


End Namespace
