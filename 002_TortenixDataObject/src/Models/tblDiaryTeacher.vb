' Defines a change-tracked entity for one diary teacher row, with scalar columns, foreign keys and
' four parent references. Scalar setters record the old value in the ObjectChangeTracker and raise
' PropertyChanged, which also moves the tracker state to Modified. Foreign-key setters and the
' navigation fixup methods keep each key and its parent reference in step. Each fixup also keeps
' the parent's tblDiaryTeachers collection in step. The IsDeserializing flag, set by the
' serializer callbacks, turns that syncing off while a graph is being rebuilt, so members can
' arrive in any order. Clone relies on the same path through a DataContractSerializer round trip.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.IO
Imports System.ServiceModel
Imports System.Runtime.Serialization
Namespace Models
''' <summary>
''' IsReference keeps object identity when serializing, so a child pointing at its parent, whose
''' collection points back, is written once and not looped. The KnownType attributes let the four
''' parent types appear in the navigation members.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblDiaryActivity))>
<KnownType(GetType(tblTaskResult))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblPayScale))>
Public Class tblDiaryTeacher
    Implements IObjectWithChangeTracker, System.ComponentModel.INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Once tracking is enabled, it may change only while the tracker state is Added.
    ''' For example, a tracked row loaded as Unchanged throws on any new value, but assigning the
    ''' value it already holds passes because the outer check fails first.
    ''' </summary>
    <DataMember()>
    Public Property DiaryTeacherID As Guid
        Get
            Return _diaryTeacherID
        End Get
        Set(value As Guid)
            If _diaryTeacherID <> value Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'DiaryTeacherID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _diaryTeacherID = value
                OnPropertyChanged("DiaryTeacherID")
            End If
        End Set
    End Property
    Private _diaryTeacherID As Guid
    ''' <summary>
    ''' Reads the backing field directly, so it never raises PropertyChanged or touches the tracker.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _diaryTeacherID
    End Function

    ''' <summary>
    ''' Returns a fixed label, the same for every instance, not a per-row key.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Diary Teacher"
    End Function

    ''' <summary>
    ''' Lists the editable columns in declaration order. The primary key DiaryTeacherID is left out,
    ''' so callers working from this list never try to bind or edit it.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim properties As New List(Of String)
        properties.Add("DiaryActivityID")
        properties.Add("SessionNo")
        properties.Add("SessionMakeUpNo")
        properties.Add("StartDateTime")
        properties.Add("Duration")
        properties.Add("TeacherID")
        properties.Add("EntryType")
        properties.Add("TravelMileage")
        properties.Add("PaymentType")
        properties.Add("PayScale")
        properties.Add("PayScalePoint")
        properties.Add("TaskResult")
        properties.Add("AdhocPayment")
        properties.Add("ExpensePayment")
        properties.Add("PayAuthorizedBy")
        properties.Add("PayAuthorizedDate")
        properties.Add("PayClaimProcessed")
        properties.Add("Description")
        Return properties
    End Function

    ''' <summary>
    ''' Matching is case-insensitive because the name is lowered first, so "TeacherID" and
    ''' "teacherid" both give tblContact. An unmatched name returns Nothing, and a Nothing argument
    ''' throws on ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select Case ForeignKeyPropertyName.ToLower()
            Case "diaryactivityid"
                Return GetType(tblDiaryActivity)
            Case "taskresult"
                Return GetType(tblTaskResult)
            Case "teacherid"
                Return GetType(tblContact)
            Case "payscale"
                Return GetType(tblPayScale)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblDiaryTeachers"
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim entityType As Type = Entity.GetType()
        Return False
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to memory and reading it back. Every DataMember
    ''' travels, including ChangeTracker and the four parent references, so the reachable graph is
    ''' copied as well. The copy comes back with tracking enabled by OnDeserializedMethod.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblDiaryTeacher))
        Using stream As New MemoryStream()
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            stream.Position = 0
            Return CType(serializer.ReadObject(stream), tblDiaryTeacher)
        End Using
    End Function

    ''' <summary>
    ''' Foreign key to tblDiaryActivity. Changing it here drops a loaded parent whose key no longer
    ''' matches, so the reference never points at a different row from the key.
    ''' </summary>
    <DataMember()>
    Public Property DiaryActivityID As Guid
        Get
            Return _diaryActivityID
        End Get
        Set(value As Guid)
            If Not Object.Equals(_diaryActivityID, value) Then
                ChangeTracker.RecordOriginalValue("DiaryActivityID", _diaryActivityID)
                ' While deserializing, the parent reference may not have arrived yet or may belong
                ' to the same graph, so it is left alone.
                If Not IsDeserializing Then
                    ' If tblDiaryActivity is loaded with key A and this is set to B, the reference
                    ' is cleared. Its fixup then takes this row out of A's tblDiaryTeachers
                    ' collection before the new key is stored.
                    If tblDiaryActivity IsNot Nothing AndAlso tblDiaryActivity.DiaryActivityID <> value Then
                        tblDiaryActivity = Nothing
                    End If
                End If
                _diaryActivityID = value
                OnPropertyChanged("DiaryActivityID")
            End If
        End Set
    End Property
    Private _diaryActivityID As Guid

    ''' <summary>
    ''' Byte, so values are limited to 0 to 255.
    ''' </summary>
    <DataMember()>
    Public Property SessionNo As Byte
        Get
            Return _sessionNo
        End Get
        Set(value As Byte)
            ' Object.Equals boxes both values and compares them by value, so assigning the current
            ' number records nothing and raises no event.
            If Not Object.Equals(_sessionNo, value) Then
                ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)
                _sessionNo = value
                OnPropertyChanged("SessionNo")
            End If
        End Set
    End Property
    Private _sessionNo As Byte

    <DataMember()>
    Public Property SessionMakeUpNo As Byte
        Get
            Return _sessionMakeUpNo
        End Get
        Set(value As Byte)
            If Not Object.Equals(_sessionMakeUpNo, value) Then
                ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)
                _sessionMakeUpNo = value
                OnPropertyChanged("SessionMakeUpNo")
            End If
        End Set
    End Property
    Private _sessionMakeUpNo As Byte

    <DataMember()>
    Public Property StartDateTime As Date
        Get
            Return _startDateTime
        End Get
        Set(value As Date)
            ' DateTime equality compares ticks only, so a value with the same ticks but a
            ' different Kind is treated as unchanged and not recorded.
            If Not Object.Equals(_startDateTime, value) Then
                ChangeTracker.RecordOriginalValue("StartDateTime", _startDateTime)
                _startDateTime = value
                OnPropertyChanged("StartDateTime")
            End If
        End Set
    End Property
    Private _startDateTime As Date

    ''' <summary>
    ''' Short, so values run from -32768 to 32767.
    ''' </summary>
    <DataMember()>
    Public Property Duration As Short
        Get
            Return _duration
        End Get
        Set(value As Short)
            If Not Object.Equals(_duration, value) Then
                ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property
    Private _duration As Short

    <DataMember()>
    Public Property TeacherID As Guid
        Get
            Return _teacherID
        End Get
        Set(value As Guid)
            ' Same key-and-reference sync as DiaryActivityID, here against tblContact.ContactID.
            If Not Object.Equals(_teacherID, value) Then
                ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                If Not IsDeserializing Then
                    If tblContact IsNot Nothing AndAlso tblContact.ContactID <> value Then
                        tblContact = Nothing
                    End If
                End If
                _teacherID = value
                OnPropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Private _teacherID As Guid

    <DataMember()>
    Public Property EntryType As String
        Get
            Return _entryType
        End Get
        Set(value As String)
            ' String comparison through Object.Equals is ordinal and case-sensitive. "abc" to
            ' "ABC" is recorded, and Nothing to an empty string also counts as a change.
            If Not Object.Equals(_entryType, value) Then
                ChangeTracker.RecordOriginalValue("EntryType", _entryType)
                _entryType = value
                OnPropertyChanged("EntryType")
            End If
        End Set
    End Property
    Private _entryType As String

    <DataMember()>
    Public Property TravelMileage As Short
        Get
            Return _travelMileage
        End Get
        Set(value As Short)
            If Not Object.Equals(_travelMileage, value) Then
                ChangeTracker.RecordOriginalValue("TravelMileage", _travelMileage)
                _travelMileage = value
                OnPropertyChanged("TravelMileage")
            End If
        End Set
    End Property
    Private _travelMileage As Short

    <DataMember()>
    Public Property PaymentType As String
        Get
            Return _paymentType
        End Get
        Set(value As String)
            If Not Object.Equals(_paymentType, value) Then
                ChangeTracker.RecordOriginalValue("PaymentType", _paymentType)
                _paymentType = value
                OnPropertyChanged("PaymentType")
            End If
        End Set
    End Property
    Private _paymentType As String

    ''' <summary>
    ''' Nullable foreign key to tblPayScale. With boxed nullables, Object.Equals treats two empty
    ''' values as equal, so Nothing to Nothing is not a change.
    ''' </summary>
    <DataMember()>
    Public Property PayScale As Nullable(Of Guid)
        Get
            Return _payScale
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_payScale, value) Then
                ChangeTracker.RecordOriginalValue("PayScale", _payScale)
                If Not IsDeserializing Then
                    ' Object.Equals is used instead of <> because either side may be Nothing, and
                    ' a nullable <> comparison with Nothing would not give True.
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
    Public Property PayScalePoint As Byte
        Get
            Return _payScalePoint
        End Get
        Set(value As Byte)
            If Not Object.Equals(_payScalePoint, value) Then
                ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)
                _payScalePoint = value
                OnPropertyChanged("PayScalePoint")
            End If
        End Set
    End Property
    Private _payScalePoint As Byte

    ''' <summary>
    ''' Nullable foreign key to tblTaskResult. If the loaded parent's key differs from the new
    ''' value, clearing it runs FixuptblTaskResult. That fixup sets TaskResult to Nothing through
    ''' this same setter before the outer call stores the new value, so PropertyChanged fires for
    ''' TaskResult twice in that case.
    ''' </summary>
    <DataMember()>
    Public Property TaskResult As Nullable(Of Guid)
        Get
            Return _taskResult
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_taskResult, value) Then
                ChangeTracker.RecordOriginalValue("TaskResult", _taskResult)
                If Not IsDeserializing Then
                    If tblTaskResult IsNot Nothing AndAlso Not Object.Equals(tblTaskResult.TaskResult, value) Then
                        tblTaskResult = Nothing
                    End If
                End If
                _taskResult = value
                OnPropertyChanged("TaskResult")
            End If
        End Set
    End Property
    Private _taskResult As Nullable(Of Guid)

    <DataMember()>
    Public Property AdhocPayment As Decimal
        Get
            Return _adhocPayment
        End Get
        Set(value As Decimal)
            ' Decimal equality compares numeric value, so 1.0 to 1.00 is not a change even though
            ' the scale differs.
            If Not Object.Equals(_adhocPayment, value) Then
                ChangeTracker.RecordOriginalValue("AdhocPayment", _adhocPayment)
                _adhocPayment = value
                OnPropertyChanged("AdhocPayment")
            End If
        End Set
    End Property
    Private _adhocPayment As Decimal

    <DataMember()>
    Public Property ExpensePayment As Decimal
        Get
            Return _expensePayment
        End Get
        Set(value As Decimal)
            If Not Object.Equals(_expensePayment, value) Then
                ChangeTracker.RecordOriginalValue("ExpensePayment", _expensePayment)
                _expensePayment = value
                OnPropertyChanged("ExpensePayment")
            End If
        End Set
    End Property
    Private _expensePayment As Decimal

    <DataMember()>
    Public Property PayAuthorizedBy As Nullable(Of Guid)
        Get
            Return _payAuthorizedBy
        End Get
        Set(value As Nullable(Of Guid))
            ' No parent reference is held for this key, so only the value is recorded and stored.
            If Not Object.Equals(_payAuthorizedBy, value) Then
                ChangeTracker.RecordOriginalValue("PayAuthorizedBy", _payAuthorizedBy)
                _payAuthorizedBy = value
                OnPropertyChanged("PayAuthorizedBy")
            End If
        End Set
    End Property
    Private _payAuthorizedBy As Nullable(Of Guid)

    <DataMember()>
    Public Property PayAuthorizedDate As Nullable(Of DateTime)
        Get
            Return _payAuthorizedDate
        End Get
        Set(value As Nullable(Of DateTime))
            ' Nullable date. Setting it to Nothing from a date, or the reverse, is recorded as a
            ' change.
            If Not Object.Equals(_payAuthorizedDate, value) Then
                ChangeTracker.RecordOriginalValue("PayAuthorizedDate", _payAuthorizedDate)
                _payAuthorizedDate = value
                OnPropertyChanged("PayAuthorizedDate")
            End If
        End Set
    End Property
    Private _payAuthorizedDate As Nullable(Of DateTime)

    <DataMember()>
    Public Property PayClaimProcessed As Nullable(Of DateTime)
        Get
            Return _payClaimProcessed
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_payClaimProcessed, value) Then
                ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)
                _payClaimProcessed = value
                OnPropertyChanged("PayClaimProcessed")
            End If
        End Set
    End Property
    Private _payClaimProcessed As Nullable(Of DateTime)

    <DataMember()>
    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If Not Object.Equals(_description, value) Then
                ChangeTracker.RecordOriginalValue("Description", _description)
                _description = value
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Private _description As String

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Parent activity reference. Assigning it runs FixuptblDiaryActivity, which copies the
    ''' parent's key into DiaryActivityID and adds this row to the parent's collection.
    ''' </summary>
    <DataMember()>
    Public Property tblDiaryActivity As tblDiaryActivity
        Get
            Return _tblDiaryActivity
        End Get
        Set(value As tblDiaryActivity)
            ' Reference equality is used, so assigning a different object that has the same key
            ' still counts as a change and runs the fixup.
            If Not ReferenceEquals(_tblDiaryActivity, value) Then
                Dim previousValue As tblDiaryActivity = _tblDiaryActivity
                ' The field is set before the fixup runs, because the fixup reads the new parent
                ' through the property and needs the old one only as previousValue.
                _tblDiaryActivity = value
                FixuptblDiaryActivity(previousValue)
                OnNavigationPropertyChanged("tblDiaryActivity")
            End If
        End Set
    End Property
    Private _tblDiaryActivity As tblDiaryActivity

    <DataMember()>
    Public Property tblTaskResult As tblTaskResult
        Get
            Return _tblTaskResult
        End Get
        Set(value As tblTaskResult)
            If Not ReferenceEquals(_tblTaskResult, value) Then
                Dim previousValue As tblTaskResult = _tblTaskResult
                _tblTaskResult = value
                FixuptblTaskResult(previousValue)
                OnNavigationPropertyChanged("tblTaskResult")
            End If
        End Set
    End Property
    Private _tblTaskResult As tblTaskResult

    ''' <summary>
    ''' Teacher reference. Its fixup writes ContactID into TeacherID.
    ''' </summary>
    <DataMember()>
    Public Property tblContact As tblContact
        Get
            Return _tblContact
        End Get
        Set(value As tblContact)
            If Not ReferenceEquals(_tblContact, value) Then
                Dim previousValue As tblContact = _tblContact
                _tblContact = value
                FixuptblContact(previousValue)
                OnNavigationPropertyChanged("tblContact")
            End If
        End Set
    End Property
    Private _tblContact As tblContact

    ''' <summary>
    ''' Pay scale reference. Its fixup writes the parent's PayScale into the nullable PayScale key,
    ''' or clears the key when the reference is cleared.
    ''' </summary>
    <DataMember()>
    Public Property tblPayScale As tblPayScale
        Get
            Return _tblPayScale
        End Get
        Set(value As tblPayScale)
            If Not ReferenceEquals(_tblPayScale, value) Then
                Dim previousValue As tblPayScale = _tblPayScale
                _tblPayScale = value
                FixuptblPayScale(previousValue)
                OnNavigationPropertyChanged("tblPayScale")
            End If
        End Set
    End Property
    Private _tblPayScale As tblPayScale

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Added and Deleted are left as they are, so a new row stays an insert and a removed row stays
    ''' a delete even after more edits. Any other state becomes Modified.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without changing tracker state. A navigation change marks the row Modified
    ''' only through the foreign-key setter that its fixup calls.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners must subscribe through an INotifyPropertyChanged reference
    ''' rather than through the class itself.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created lazily on first read, so callers never get Nothing back even after Nothing has been
    ''' assigned. The handler is moved on every swap, so only the current tracker's
    ''' ObjectStateChanging reaches this object.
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
    ''' NonSerialized applies only to field-based serializers. The DataContractSerializer still
    ''' carries the tracker through the DataMember property.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the row is about to become Deleted, each parent reference is cleared, which through the
    ''' fixups takes this row out of every parent collection it sits in.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

#End Region

#Region "Deserialization"

    ''' <summary>
    ''' True only between the serializer's OnDeserializing and OnDeserialized callbacks. Key setters
    ''' and fixups read it to skip the syncing work.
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

    <System.Runtime.Serialization.OnDeserializing()>
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <System.Runtime.Serialization.OnDeserialized()>
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        IsDeserializing = False
        ' Tracking is switched on only after every member is in place, so the values set during
        ' deserialization are not recorded as edits.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

#End Region

#Region "Navigation Fixup"

    ''' <summary>
    ''' Each assignment goes through its property setter and fixup. TaskResult and PayScale become
    ''' Nothing, while the non-nullable DiaryActivityID and TeacherID keep their last values.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblDiaryActivity = Nothing
        Me.tblTaskResult = Nothing
        Me.tblContact = Nothing
        Me.tblPayScale = Nothing
    End Sub

    ''' <summary>
    ''' Order matters: leave the old parent's collection, join the new one, copy the key, then
    ''' update the original-value bookkeeping.
    ''' </summary>
    Private Sub FixuptblDiaryActivity(previousValue As tblDiaryActivity)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeachers.Contains(Me) Then
            previousValue.tblDiaryTeachers.Remove(Me)
        End If
        If tblDiaryActivity IsNot Nothing Then
            ' The Contains check keeps this row from being added twice when the parent's
            ' collection already holds it.
            If Not tblDiaryActivity.tblDiaryTeachers.Contains(Me) Then
                tblDiaryActivity.tblDiaryTeachers.Add(Me)
            End If
            ' This goes through the DiaryActivityID setter. The loaded parent's key equals the new
            ' value there, so the reference is not cleared again.
            DiaryActivityID = tblDiaryActivity.DiaryActivityID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            ' Restoring the originally recorded parent removes its entry, which undoes the change.
            ' For example, A to B records A, and B back to A finds A and drops the entry. Any
            ' other move records previousValue.
            If ChangeTracker.OriginalValues.ContainsKey("tblDiaryActivity") AndAlso ChangeTracker.OriginalValues("tblDiaryActivity") Is tblDiaryActivity Then
                ChangeTracker.OriginalValues.Remove("tblDiaryActivity")
            Else
                ChangeTracker.RecordOriginalValue("tblDiaryActivity", previousValue)
            End If
            ' A parent attached to a tracked row has tracking started too, so edits made to it
            ' afterwards are recorded.
            If tblDiaryActivity IsNot Nothing AndAlso Not tblDiaryActivity.ChangeTracker.ChangeTrackingEnabled Then
                tblDiaryActivity.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The skipKeys option, when True, leaves TaskResult untouched after the reference is cleared.
    ''' No call here passes True, so clearing tblTaskResult also nulls the key.
    ''' </summary>
    Private Sub FixuptblTaskResult(previousValue As tblTaskResult, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeachers.Contains(Me) Then
            previousValue.tblDiaryTeachers.Remove(Me)
        End If
        If tblTaskResult IsNot Nothing Then
            If Not tblTaskResult.tblDiaryTeachers.Contains(Me) Then
                tblTaskResult.tblDiaryTeachers.Add(Me)
            End If
            TaskResult = tblTaskResult.TaskResult
        ElseIf Not skipKeys Then
            TaskResult = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblTaskResult") AndAlso ChangeTracker.OriginalValues("tblTaskResult") Is tblTaskResult Then
                ChangeTracker.OriginalValues.Remove("tblTaskResult")
            Else
                ChangeTracker.RecordOriginalValue("tblTaskResult", previousValue)
            End If
            If tblTaskResult IsNot Nothing AndAlso Not tblTaskResult.ChangeTracker.ChangeTrackingEnabled Then
                tblTaskResult.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblContact(previousValue As tblContact)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeachers.Contains(Me) Then
            previousValue.tblDiaryTeachers.Remove(Me)
        End If
        If tblContact IsNot Nothing Then
            If Not tblContact.tblDiaryTeachers.Contains(Me) Then
                tblContact.tblDiaryTeachers.Add(Me)
            End If
            ' Copies ContactID into TeacherID, so a teacher set by reference and one set by key
            ' end up with the same foreign key.
            TeacherID = tblContact.ContactID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                ChangeTracker.OriginalValues.Remove("tblContact")
            Else
                ChangeTracker.RecordOriginalValue("tblContact", previousValue)
            End If
            If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                tblContact.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblTaskResult, applied to the pay scale key and collection.
    ''' </summary>
    Private Sub FixuptblPayScale(previousValue As tblPayScale, Optional skipKeys As Boolean = False)
        If IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblDiaryTeachers.Contains(Me) Then
            previousValue.tblDiaryTeachers.Remove(Me)
        End If
        If tblPayScale IsNot Nothing Then
            If Not tblPayScale.tblDiaryTeachers.Contains(Me) Then
                tblPayScale.tblDiaryTeachers.Add(Me)
            End If
            PayScale = tblPayScale.PayScale
        ElseIf Not skipKeys Then
            ' Clearing the reference empties the PayScale key, so an orphaned key never outlives
            ' its parent unless skipKeys is True.
            PayScale = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPayScale") AndAlso ChangeTracker.OriginalValues("tblPayScale") Is tblPayScale Then
                ChangeTracker.OriginalValues.Remove("tblPayScale")
            Else
                ChangeTracker.RecordOriginalValue("tblPayScale", previousValue)
            End If
            ' StartTracking is called only when the new parent is not yet tracking.
            If tblPayScale IsNot Nothing AndAlso Not tblPayScale.ChangeTracker.ChangeTrackingEnabled Then
                tblPayScale.StartTracking()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
