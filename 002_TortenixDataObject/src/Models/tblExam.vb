' Defines an exam record that notifies bound controls of edits and reports them to a per-object
' change tracker. It keeps three parent links (exam board, teacher, pupil) consistent with their
' key fields. Each scalar setter skips unchanged values, hands the old value to the tracker,
' stores the new one and raises PropertyChanged. Assigning a parent object runs a Fixup routine
' that moves this exam between the parents' tblExams collections and copies the parent's key
' across, while changing a key drops a parent whose key no longer matches. Deserialization sets a
' flag that turns both of these off until the object is complete.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

    ''' <summary>
    ''' IsReference makes the serializer write each object once and point to it after that, so an
    ''' exam and its parents, which refer to one another, can be serialized without looping; the
    ''' KnownType entries name the parent classes reached through the navigation properties.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblExamBoard))>
    <KnownType(GetType(tblTeacher))>
    <KnownType(GetType(tblPupil))>
    Public Class tblExam
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Primary key. Its setter throws once tracking is on, unless the object is still in the
        ''' Added state.
        ''' </summary>
        Private _examID As Guid

        Private _examCode As String
        Private _grade As String
        Private _retakeNo As Short
        Private _examFee As Decimal
        Private _accompanistFee As Decimal
        Private _venueFee As Decimal
        Private _dateOfExam As Date?
        Private _timeOfExam As Date?
        Private _length As Short
        Private _notes As String
        Private _accepted As Boolean
        Private _levelAchieved As String
        Private _lastLetter As Integer
        Private _pupilID As Guid
        Private _examBoard As Guid
        Private _teacherID As Guid?

        ''' <summary>
        ''' Parent objects for the ExamBoard, TeacherID and PupilID keys; they are changed only
        ''' through their properties so the fixup logic runs.
        ''' </summary>
        Private _tblExamBoard As tblExamBoard
        Private _tblTeacher As tblTeacher
        Private _tblPupil As tblPupil

        ''' <summary>
        ''' Defaults are assigned through the properties, so each one goes through the change check:
        ''' ExamCode = "" differs from the field's Nothing and raises PropertyChanged, while
        ''' Accepted = False equals the field's default and raises nothing. PupilID and ExamBoard
        ''' start as Guid.Empty and TeacherID as Nothing until parents are set.
        ''' </summary>
        Public Sub New()
            ExamID = System.Guid.NewGuid
            Accepted = False
            AccompanistFee = 0D
            ExamBoard = Guid.Empty
            ExamCode = ""
            ExamFee = 0D
            Grade = ""
            Length = 10
            LevelAchieved = ""
            Notes = ""
            PupilID = Guid.Empty
            RetakeNo = 0
            TeacherID = Nothing
            VenueFee = 0D
            LastLetter = 0
            DateOfExam = Nothing
            TimeOfExam = Nothing
        End Sub

        ''' <summary>
        ''' The tracker uses the ExamID Guid as the key for this entity.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _examID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Exam"
        End Function

        ''' <summary>
        ''' Lists the scalar columns that can be edited, in display order; ExamID and the three
        ''' navigation properties are left out. A new list is built on each call, so callers may
        ''' change it freely.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim PropertyList As New List(Of String)
            PropertyList.Add("ExamCode")
            PropertyList.Add("Grade")
            PropertyList.Add("RetakeNo")
            PropertyList.Add("ExamFee")
            PropertyList.Add("AccompanistFee")
            PropertyList.Add("VenueFee")
            PropertyList.Add("DateOfExam")
            PropertyList.Add("TimeOfExam")
            PropertyList.Add("Length")
            PropertyList.Add("Notes")
            PropertyList.Add("Accepted")
            PropertyList.Add("LevelAchieved")
            PropertyList.Add("LastLetter")
            PropertyList.Add("PupilID")
            PropertyList.Add("ExamBoard")
            PropertyList.Add("TeacherID")
            Return PropertyList
        End Function

        ''' <summary>
        ''' Maps a foreign key property name to its parent class without regard to case, so
        ''' "PupilID" and "pupilid" both give tblPupil; any other name gives Nothing, and a Nothing
        ''' argument throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim lowCasedString As String = ForeignKeyPropertyName.ToLower
            Select Case lowCasedString
                Case "examboard"
                    Return GetType(tblExamBoard)
                Case "teacherid"
                    Return GetType(tblTeacher)
                Case "pupilid"
                    Return GetType(tblPupil)
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblExams"
        End Function

        ''' <summary>
        ''' Returns False for every entity passed in, since this class holds no child collections.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing this object and every object reachable through its
        ''' DataMember properties, parents included, to memory and reading it back. Because the
        ''' ChangeTracker property is also a DataMember, the copy's tracker state travels with it,
        ''' and OnDeserializedMethod turns tracking on in the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblExam))
            Using stream As New MemoryStream()
                dcs.WriteObject(stream, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                stream.Position = 0
                Return CType(dcs.ReadObject(stream), tblExam)
            End Using
        End Function

        ''' <summary>
        ''' Key property: a value equal to the current one is ignored, and changes are not passed to
        ''' RecordOriginalValue.
        ''' </summary>
        <DataMember()>
        Public Property ExamID() As Guid
            Get
                Return _examID
            End Get
            Set(value As Guid)
                If Not Equals(_examID, value) Then
                    ' A key can change only while tracking is off, or while the object is still
                    ' Added; for example, a tracked object in the Modified state throws here.
                    If (ChangeTracker.ChangeTrackingEnabled) AndAlso (ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'ExamID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _examID = value
                    OnPropertyChanged("ExamID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This and the scalar setters below share one pattern: Shared Equals compares boxed
        ''' values, so Nothing on both sides counts as equal. Only a real change records the old
        ''' value under the property's name and reaches OnPropertyChanged, which may mark the object
        ''' Modified.
        ''' </summary>
        <DataMember()>
        Public Property ExamCode() As String
            Get
                Return _examCode
            End Get
            Set(value As String)
                If Not Equals(_examCode, value) Then
                    ChangeTracker.RecordOriginalValue("ExamCode", _examCode)
                    _examCode = value
                    OnPropertyChanged("ExamCode")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property Grade() As String
            Get
                Return _grade
            End Get
            Set(value As String)
                If Not Equals(_grade, value) Then
                    ChangeTracker.RecordOriginalValue("Grade", _grade)
                    _grade = value
                    OnPropertyChanged("Grade")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property RetakeNo() As Short
            Get
                Return _retakeNo
            End Get
            Set(value As Short)
                If Not Equals(_retakeNo, value) Then
                    ChangeTracker.RecordOriginalValue("RetakeNo", _retakeNo)
                    _retakeNo = value
                    OnPropertyChanged("RetakeNo")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property ExamFee() As Decimal
            Get
                Return _examFee
            End Get
            Set(value As Decimal)
                If Not Equals(_examFee, value) Then
                    ChangeTracker.RecordOriginalValue("ExamFee", _examFee)
                    _examFee = value
                    OnPropertyChanged("ExamFee")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property AccompanistFee() As Decimal
            Get
                Return _accompanistFee
            End Get
            Set(value As Decimal)
                If Not Equals(_accompanistFee, value) Then
                    ChangeTracker.RecordOriginalValue("AccompanistFee", _accompanistFee)
                    _accompanistFee = value
                    OnPropertyChanged("AccompanistFee")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property VenueFee() As Decimal
            Get
                Return _venueFee
            End Get
            Set(value As Decimal)
                If Not Equals(_venueFee, value) Then
                    ChangeTracker.RecordOriginalValue("VenueFee", _venueFee)
                    _venueFee = value
                    OnPropertyChanged("VenueFee")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Date and time of the exam are held in two separate nullable Date values; either one may
        ''' be Nothing when not yet known.
        ''' </summary>
        <DataMember()>
        Public Property DateOfExam() As Date?
            Get
                Return _dateOfExam
            End Get
            Set(value As Date?)
                If Not Equals(_dateOfExam, value) Then
                    ChangeTracker.RecordOriginalValue("DateOfExam", _dateOfExam)
                    _dateOfExam = value
                    OnPropertyChanged("DateOfExam")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property TimeOfExam() As Date?
            Get
                Return _timeOfExam
            End Get
            Set(value As Date?)
                If Not Equals(_timeOfExam, value) Then
                    ChangeTracker.RecordOriginalValue("TimeOfExam", _timeOfExam)
                    _timeOfExam = value
                    OnPropertyChanged("TimeOfExam")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property Length() As Short
            Get
                Return _length
            End Get
            Set(value As Short)
                If Not Equals(_length, value) Then
                    ChangeTracker.RecordOriginalValue("Length", _length)
                    _length = value
                    OnPropertyChanged("Length")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property Notes() As String
            Get
                Return _notes
            End Get
            Set(value As String)
                If Not Equals(_notes, value) Then
                    ChangeTracker.RecordOriginalValue("Notes", _notes)
                    _notes = value
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property Accepted() As Boolean
            Get
                Return _accepted
            End Get
            Set(value As Boolean)
                If Not Equals(_accepted, value) Then
                    ChangeTracker.RecordOriginalValue("Accepted", _accepted)
                    _accepted = value
                    OnPropertyChanged("Accepted")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property LevelAchieved() As String
            Get
                Return _levelAchieved
            End Get
            Set(value As String)
                If Not Equals(_levelAchieved, value) Then
                    ChangeTracker.RecordOriginalValue("LevelAchieved", _levelAchieved)
                    _levelAchieved = value
                    OnPropertyChanged("LevelAchieved")
                End If
            End Set
        End Property


        <DataMember()>
        Public Property LastLetter() As Integer
            Get
                Return _lastLetter
            End Get
            Set(value As Integer)
                If Not Equals(_lastLetter, value) Then
                    ChangeTracker.RecordOriginalValue("LastLetter", _lastLetter)
                    _lastLetter = value
                    OnPropertyChanged("LastLetter")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Foreign key to the pupil. Giving it a value that differs from the attached tblPupil's
        ''' PupilID detaches that pupil, and the pupil's fixup then removes this exam from its
        ''' tblExams.
        ''' </summary>
        <DataMember()>
        Public Property PupilID() As Guid
            Get
                Return _pupilID
            End Get
            Set(value As Guid)
                If Not Equals(_pupilID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    ' During deserialization the key and the tblPupil reference can arrive in
                    ' either order, so they are not checked against each other until the object is
                    ' complete.
                    If Not IsDeserializing Then
                        If tblPupil IsNot Nothing Then
                            If tblPupil.PupilID <> value Then
                                tblPupil = Nothing
                            End If
                        End If
                    End If
                    _pupilID = value
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Foreign key to the exam board; it uses the same rule as PupilID, checked against
        ''' tblExamBoard.ExamBoard.
        ''' </summary>
        <DataMember()>
        Public Property ExamBoard() As Guid
            Get
                Return _examBoard
            End Get
            Set(value As Guid)
                If Not Equals(_examBoard, value) Then
                    ChangeTracker.RecordOriginalValue("ExamBoard", _examBoard)
                    If Not IsDeserializing Then
                        If tblExamBoard IsNot Nothing Then
                            If tblExamBoard.ExamBoard <> value Then
                                tblExamBoard = Nothing
                            End If
                        End If
                    End If
                    _examBoard = value
                    OnPropertyChanged("ExamBoard")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Nullable foreign key to the teacher; Nothing means no teacher is assigned.
        ''' </summary>
        <DataMember()>
        Public Property TeacherID() As Guid?
            Get
                Return _teacherID
            End Get
            Set(value As Guid?)
                If Not Equals(_teacherID, value) Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    If Not IsDeserializing Then
                        If tblTeacher IsNot Nothing Then
                            ' Shared Equals is used here because the value can be Nothing;
                            ' clearing TeacherID while a teacher is attached counts as a mismatch
                            ' and detaches that teacher.
                            If Not Equals(tblTeacher.TeacherID, value) Then
                                tblTeacher = Nothing
                            End If
                        End If
                    End If
                    _teacherID = value
                    OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Navigation properties use ReferenceEquals, so assigning another instance with the same
        ''' key still counts as a change and runs the fixup.
        ''' </summary>
        <DataMember()>
        Public Property tblExamBoard() As tblExamBoard
            Get
                Return _tblExamBoard
            End Get
            Set(value As tblExamBoard)
                If Not ReferenceEquals(_tblExamBoard, value) Then
                    ' The new reference is stored before FixuptblExamBoard runs, so when the fixup
                    ' assigns ExamBoard, that setter finds matching keys and keeps the new board
                    ' rather than clearing it.
                    Dim previousValue As tblExamBoard = _tblExamBoard
                    _tblExamBoard = value
                    FixuptblExamBoard(previousValue)
                    OnNavigationPropertyChanged("tblExamBoard")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblTeacher() As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(value As tblTeacher)
                If Not ReferenceEquals(_tblTeacher, value) Then
                    Dim previousValue As tblTeacher = _tblTeacher
                    _tblTeacher = value
                    FixuptblTeacher(previousValue)
                    OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property tblPupil() As tblPupil
            Get
                Return _tblPupil
            End Get
            Set(value As tblPupil)
                If Not ReferenceEquals(_tblPupil, value) Then
                    Dim previousValue As tblPupil = _tblPupil
                    _tblPupil = value
                    FixuptblPupil(previousValue)
                    OnNavigationPropertyChanged("tblPupil")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Marks the object Modified on any scalar change unless it is Added or Deleted, which stay
        ''' as they are: Unchanged becomes Modified, while Added stays Added so it is still
        ''' inserted, not updated.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes raise the event only; the state changes only if the fixup then alters
        ''' a key through OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private event, so listeners reach it only through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' A tracker is created on first read, so ChangeTracker is never Nothing for callers, and
        ''' each tracker that is created or assigned gets the state-change handler.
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
                ' Detaching from the old tracker stops it from clearing this object's navigation
                ' properties after it has been replaced.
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
        ''' The field is not serialized directly; the DataMember ChangeTracker property carries the
        ''' tracker instead, and its setter attaches the handler again on read.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' When the object moves to Deleted, every parent link is cleared, and each fixup removes
        ''' this exam from that parent's tblExams.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Set only by the serialization callbacks; while True, the key setters skip their
        ''' consistency check and the Fixup methods return at once.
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
        ''' Runs before any member is read, so the setters called during deserialization see the
        ''' flag.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Once every member is read, link checks resume and tracking is turned on, so edits made
        ''' after loading are recorded.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through the property setter, so each parent runs its full fixup
        ''' rather than just having the field cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblExamBoard = Nothing
            tblTeacher = Nothing
            tblPupil = Nothing
        End Sub

        ''' <summary>
        ''' Keeps the board link consistent on both sides and records the change. An unset board
        ''' leaves the ExamBoard key as it was.
        ''' </summary>
        Private Sub FixuptblExamBoard(previousValue As tblExamBoard)
            If IsDeserializing Then
                Return
            End If

            ' Contains is checked before Remove and Add, so a parent collection that calls back
            ' into this property cannot add or remove this exam twice.
            If previousValue IsNot Nothing AndAlso previousValue.tblExams.Contains(Me) Then
                previousValue.tblExams.Remove(Me)
            End If

            If tblExamBoard IsNot Nothing Then
                If Not tblExamBoard.tblExams.Contains(Me) Then
                    tblExamBoard.tblExams.Add(Me)
                End If

                ' Copies the parent's key into the foreign key; the setter then finds the keys
                ' equal and leaves the reference in place.
                ExamBoard = tblExamBoard.ExamBoard
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' A return to the recorded original undoes the change: going from board A to B
                ' records A, and going back to A finds A recorded and removes the entry.
                If ChangeTracker.OriginalValues.ContainsKey("tblExamBoard") AndAlso tblExamBoard Is ChangeTracker.OriginalValues("tblExamBoard") Then
                    ChangeTracker.OriginalValues.Remove("tblExamBoard")
                Else
                    ChangeTracker.RecordOriginalValue("tblExamBoard", previousValue)
                End If
                ' A newly linked parent that is not yet tracked starts tracking, so later edits to
                ' it are recorded as well.
                If tblExamBoard IsNot Nothing AndAlso Not tblExamBoard.ChangeTracker.ChangeTrackingEnabled Then
                    tblExamBoard.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as the board fixup, but clearing the teacher also sets TeacherID to Nothing
        ''' unless skipKeys is True.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblExams.Contains(Me) Then
                previousValue.tblExams.Remove(Me)
            End If

            If tblTeacher IsNot Nothing Then
                If Not tblTeacher.tblExams.Contains(Me) Then
                    tblTeacher.tblExams.Add(Me)
                End If

                TeacherID = tblTeacher.TeacherID
            ElseIf Not skipKeys Then
                TeacherID = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso tblTeacher Is ChangeTracker.OriginalValues("tblTeacher") Then
                    ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If
                If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                    tblTeacher.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as the board fixup; an unset pupil leaves PupilID as it was.
        ''' </summary>
        Private Sub FixuptblPupil(previousValue As tblPupil)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblExams.Contains(Me) Then
                previousValue.tblExams.Remove(Me)
            End If

            If tblPupil IsNot Nothing Then
                If Not tblPupil.tblExams.Contains(Me) Then
                    tblPupil.tblExams.Add(Me)
                End If

                ' A changed PupilID goes through OnPropertyChanged, so a tracked Unchanged exam
                ' becomes Modified when it is moved to another pupil.
                PupilID = tblPupil.PupilID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso tblPupil Is ChangeTracker.OriginalValues("tblPupil") Then
                    ChangeTracker.OriginalValues.Remove("tblPupil")
                Else
                    ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
                End If
                If tblPupil IsNot Nothing AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                    tblPupil.StartTracking()
                End If
            End If
        End Sub

    End Class

End Namespace
