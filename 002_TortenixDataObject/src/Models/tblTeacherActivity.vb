' Holds one teacher-activity record as a change-tracking, data-bindable entity. It links a teacher
' and an activity, with a sequence number and an optional pair of from and to assessments. Setters
' skip unchanged values, pass the old value to the ChangeTracker and raise PropertyChanged,
' marking the entity Modified unless it is Added or Deleted. Each of the four navigation
' references is kept in step with its foreign key and with a collection on its parent by a fixup
' method. Both assessment links point at tblAssessment but use separate collections on it. Fixups
' are suspended while the serialization callbacks hold IsDeserializing set.
Option Strict Off
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivity))>
    <KnownType(GetType(tblAssessment))>
    <KnownType(GetType(tblTeacher))>
    Public Class tblTeacherActivity
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        Private _teacherID As Guid
        Private _activity As Guid
        Private _sequenceNo As Short
        Private _fromAssessment As Guid?
        Private _toAssessment As Guid?
        ''' <summary>
        ''' This field, not _teacherID, is the record key that EntityKey returns and that the key
        ''' guard protects.
        ''' </summary>
        Private _teacherActivity As Guid

        ''' <summary>
        ''' Only the TeacherActivity assignment has an effect. Guid.Empty, 0 and Nothing equal the
        ''' fields' initial values, so those setters return at the equality check without recording
        ''' or notifying.
        ''' </summary>
        Public Sub New()
            Me.TeacherActivity = Guid.NewGuid
            Me.TeacherID = Guid.Empty
            Me.Activity = Guid.Empty
            Me.SequenceNo = 0
            Me.FromAssessment = Nothing
            Me.ToAssessment = Nothing
        End Sub


        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _teacherActivity
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Activity"
        End Function

        ''' <summary>
        ''' Names every bound property except the key TeacherActivity, in a new list per call.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim PropertyList As List(Of String) = New List(Of String)
            PropertyList.Add("TeacherID")
            PropertyList.Add("Activity")
            PropertyList.Add("SequenceNo")
            PropertyList.Add("FromAssessment")
            PropertyList.Add("ToAssessment")
            Return PropertyList
        End Function

        ''' <summary>
        ''' Resolves a foreign-key name ignoring case. FromAssessment and ToAssessment both map to
        ''' tblAssessment. SequenceNo or an unknown name gives Nothing, and a Nothing argument
        ''' throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "activity"
                    Return GetType(tblActivity)
                Case "fromassessment"
                    Return GetType(tblAssessment)
                Case "toassessment"
                    Return GetType(tblAssessment)
                Case "teacherid"
                    Return GetType(tblTeacher)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherActivities"
        End Function

        ''' <summary>
        ''' No child collections live on this type, so it reports False for any entity, as
        ''' RemoveEntityFromCollection does too. GetType is called on Entity, so it must not be
        ''' Nothing.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entitytype As Type = Entity.GetType
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entitytype As Type = Entity.GetType
            Return False
        End Function
#Region "Clone Function"
        ''' <summary>
        ''' Deep-copies through an in-memory data-contract round trip. The callbacks keep the fixups
        ''' out of the copy's loading and turn its tracking on at the end, and referenced parents
        ''' come along through their DataMember properties.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim Result As Object
            Dim xmldcs As DataContractSerializer
            xmldcs = New DataContractSerializer(GetType(tblTeacherActivity))
            Using memStream As New IO.MemoryStream()
                'write object to stream
                xmldcs.WriteObject(memStream, Me)
                'reset stream and read back into new object
                memStream.Position = 0
                Result = xmldcs.ReadObject(memStream)
            End Using
            Return CType(Result, tblTeacherActivity)
        End Function
#End Region
#Region "Primitive Properties"

        <DataMember()>
        Public Property TeacherID() As Guid
            Get
                Return _teacherID
            End Get
            Set
                If Not Object.Equals(_teacherID, value) Then
                    ' The old key is recorded before the change. An attached tblTeacher whose
                    ' TeacherID no longer matches is detached, and FixuptblTeacher then removes
                    ' this record from that teacher's tblTeacherActivities. Loading skips the
                    ' check.
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    If Not IsDeserializing Then
                        If tblTeacher IsNot Nothing AndAlso Not Object.Equals(tblTeacher.TeacherID, value) Then
                            tblTeacher = Nothing
                        End If
                    End If
                    _teacherID = value
                    OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property Activity() As Guid
            Get
                Return _activity
            End Get
            Set
                If Not Object.Equals(_activity, value) Then
                    ChangeTracker.RecordOriginalValue("Activity", _activity)
                    If Not IsDeserializing Then
                        ' Same rule as TeacherID, checked against the attached tblActivity's
                        ' Activity.
                        If tblActivity IsNot Nothing AndAlso Not Object.Equals(tblActivity.Activity, value) Then
                            tblActivity = Nothing
                        End If
                    End If
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property SequenceNo() As Short
            Get
                Return _sequenceNo
            End Get
            Set
                If Not Object.Equals(_sequenceNo, value) Then
                    ChangeTracker.RecordOriginalValue("SequenceNo", _sequenceNo)
                    _sequenceNo = value
                    OnPropertyChanged("SequenceNo")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property FromAssessment() As Guid?
            Get
                Return _fromAssessment
            End Get
            Set
                ' Object.Equals compares the nullable values by content: two Guid? holding the
                ' same Guid are equal, and Nothing equals only Nothing.
                If Not Object.Equals(_fromAssessment, value) Then
                    ChangeTracker.RecordOriginalValue("FromAssessment", _fromAssessment)
                    If Not IsDeserializing Then
                        ' Assigning Nothing while an assessment is attached detaches it, and the
                        ' fixup then sets FromAssessment = Nothing itself, re-entering this
                        ' setter. The inner call stores Nothing and raises PropertyChanged, then
                        ' this outer call stores Nothing and raises it again. Listeners therefore
                        ' see two notifications, and RecordOriginalValue receives the old value
                        ' twice.
                        If tblAssessmentByFromAssessment IsNot Nothing AndAlso Not Object.Equals(tblAssessmentByFromAssessment.Assessment, value) Then
                            tblAssessmentByFromAssessment = Nothing
                        End If
                    End If
                    _fromAssessment = value
                    OnPropertyChanged("FromAssessment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property ToAssessment() As Guid?
            Get
                Return _toAssessment
            End Get
            Set
                If Not Object.Equals(_toAssessment, value) Then
                    ' Same rules and re-entry as FromAssessment, against
                    ' tblAssessmentByToAssessment.
                    ChangeTracker.RecordOriginalValue("ToAssessment", _toAssessment)
                    If Not IsDeserializing Then
                        If tblAssessmentByToAssessment IsNot Nothing AndAlso Not Object.Equals(tblAssessmentByToAssessment.Assessment, value) Then
                            tblAssessmentByToAssessment = Nothing
                        End If
                    End If
                    _toAssessment = value
                    OnPropertyChanged("ToAssessment")
                End If
            End Set
        End Property

        <DataMember()>
        Public Property TeacherActivity() As Guid
            Get
                Return _teacherActivity
            End Get
            Set
                If Not Object.Equals(_teacherActivity, value) Then
                    ' A key change is refused only when tracking is on and the state is not Added.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'TeacherActivity' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _teacherActivity = value
                    OnPropertyChanged("TeacherActivity")
                End If
            End Set
        End Property

#End Region
#Region "Navigation Properties"

        <DataMember()>
        Public Property tblActivity() As tblActivity
            Get
                Return _tblActivity
            End Get
            Set
                ' Reference comparison: an equal but distinct parent still counts as a change. The
                ' field is updated before the fixup, so the fixup sees the new parent and gets the
                ' old one.
                If Not Object.ReferenceEquals(_tblActivity, value) Then
                    Dim previousValue As tblActivity = _tblActivity
                    _tblActivity = value
                    FixuptblActivity(previousValue)
                    OnNavigationPropertyChanged("tblActivity")
                End If
            End Set
        End Property
        Private _tblActivity As tblActivity

        <DataMember()>
        Public Property tblAssessmentByFromAssessment() As tblAssessment
            Get
                Return _tblAssessmentByFromAssessment
            End Get
            Set
                ' This link's fixup works only on the parent's tblTeacherActivityByFromAssessment.
                ' An assessment used as both From and To is therefore listed in both of its
                ' collections independently.
                If Not Object.ReferenceEquals(_tblAssessmentByFromAssessment, value) Then
                    Dim previousValue As tblAssessment = _tblAssessmentByFromAssessment
                    _tblAssessmentByFromAssessment = value
                    FixuptblAssessmentByFromAssessment(previousValue)
                    OnNavigationPropertyChanged("tblAssessmentByFromAssessment")
                End If
            End Set
        End Property
        Private _tblAssessmentByFromAssessment As tblAssessment

        <DataMember()>
        Public Property tblAssessmentByToAssessment() As tblAssessment
            Get
                Return _tblAssessmentByToAssessment
            End Get
            Set
                If Not Object.ReferenceEquals(_tblAssessmentByToAssessment, value) Then
                    Dim previousValue As tblAssessment = _tblAssessmentByToAssessment
                    _tblAssessmentByToAssessment = value
                    FixuptblAssessmentByToAssessment(previousValue)
                    OnNavigationPropertyChanged("tblAssessmentByToAssessment")
                End If
            End Set
        End Property
        Private _tblAssessmentByToAssessment As tblAssessment

        <DataMember()>
        Public Property tblTeacher() As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set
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
#Region "Change Tracking"

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Sets Modified unless the entity is Added or Deleted, so a pending insert or delete
            ' keeps its state.
            If Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' Navigation changes only notify; the state moves only if the fixup changes a foreign-key
        ''' property.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Built on first access with the state handler wired, so the tracker is never
                ' Nothing to the setters.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set
                ' Unhooks the outgoing tracker so only the current one's state changes reach
                ' HandleObjectStateChanging.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Deletion detaches all four references. For the assessment links the fixups also set
            ' FromAssessment and ToAssessment to Nothing, while TeacherID and Activity keep their
            ' values.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Setters and fixups check this flag, so member values read from a stream neither
            ' detach nor re-link references.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Once loading completes, fixups resume and tracking is switched on, so later edits
            ' are recorded.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblActivity = Nothing
            tblAssessmentByFromAssessment = Nothing
            tblAssessmentByToAssessment = Nothing
            tblTeacher = Nothing
        End Sub

#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Keeps the activity link consistent. This record is removed from the old activity's
        ''' tblTeacherActivities and added to the new one's if missing. The parent's key is copied
        ''' into Activity. Clearing the reference leaves Activity unchanged.
        ''' </summary>
        Private Sub FixuptblActivity(previousValue As tblActivity)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherActivities.Contains(Me) Then
                previousValue.tblTeacherActivities.Remove(Me)
            End If

            If tblActivity IsNot Nothing Then
                If Not tblActivity.tblTeacherActivities.Contains(Me) Then
                    tblActivity.tblTeacherActivities.Add(Me)
                End If

                Activity = tblActivity.Activity
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the reference goes back to the value stored as its original, the entry is
                ' deleted. For example, A to B records A, and B back to A removes it, so no change
                ' remains.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is tblActivity Then
                    ChangeTracker.OriginalValues.Remove("tblActivity")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
                End If
                ' A newly attached activity that is not yet tracked is put under tracking as well.
                If tblActivity IsNot Nothing AndAlso Not tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivity.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Like FixuptblActivity, but the key is nullable: clearing the reference also sets
        ''' FromAssessment to Nothing unless skipKeys is True. The calls here pass no skipKeys, so
        ''' clearing this link empties the key.
        ''' </summary>
        Private Sub FixuptblAssessmentByFromAssessment(previousValue As tblAssessment, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherActivityByFromAssessment.Contains(Me) Then
                previousValue.tblTeacherActivityByFromAssessment.Remove(Me)
            End If

            If tblAssessmentByFromAssessment IsNot Nothing Then
                If Not tblAssessmentByFromAssessment.tblTeacherActivityByFromAssessment.Contains(Me) Then
                    tblAssessmentByFromAssessment.tblTeacherActivityByFromAssessment.Add(Me)
                End If

                ' Goes through the FromAssessment setter, whose check finds the attached
                ' assessment matching and keeps it.
                FromAssessment = tblAssessmentByFromAssessment.Assessment
            ElseIf Not skipKeys Then
                FromAssessment = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                ' Removes the original entry when the link returns to its recorded original,
                ' otherwise records the previous assessment.
                If ChangeTracker.OriginalValues.ContainsKey("tblAssessmentByFromAssessment") AndAlso ChangeTracker.OriginalValues("tblAssessmentByFromAssessment") Is tblAssessmentByFromAssessment Then
                    ChangeTracker.OriginalValues.Remove("tblAssessmentByFromAssessment")
                Else
                    ChangeTracker.RecordOriginalValue("tblAssessmentByFromAssessment", previousValue)
                End If
                If tblAssessmentByFromAssessment IsNot Nothing AndAlso Not tblAssessmentByFromAssessment.ChangeTracker.ChangeTrackingEnabled Then
                    tblAssessmentByFromAssessment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as the From fixup, applied to tblTeacherActivityByToAssessment and
        ''' ToAssessment.
        ''' </summary>
        Private Sub FixuptblAssessmentByToAssessment(previousValue As tblAssessment, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherActivityByToAssessment.Contains(Me) Then
                previousValue.tblTeacherActivityByToAssessment.Remove(Me)
            End If

            If tblAssessmentByToAssessment IsNot Nothing Then
                If Not tblAssessmentByToAssessment.tblTeacherActivityByToAssessment.Contains(Me) Then
                    tblAssessmentByToAssessment.tblTeacherActivityByToAssessment.Add(Me)
                End If

                ToAssessment = tblAssessmentByToAssessment.Assessment
            ElseIf Not skipKeys Then
                ToAssessment = Nothing
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblAssessmentByToAssessment") AndAlso ChangeTracker.OriginalValues("tblAssessmentByToAssessment") Is tblAssessmentByToAssessment Then
                    ChangeTracker.OriginalValues.Remove("tblAssessmentByToAssessment")
                Else
                    ChangeTracker.RecordOriginalValue("tblAssessmentByToAssessment", previousValue)
                End If
                If tblAssessmentByToAssessment IsNot Nothing AndAlso Not tblAssessmentByToAssessment.ChangeTracker.ChangeTrackingEnabled Then
                    tblAssessmentByToAssessment.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as FixuptblActivity for the teacher link. TeacherID takes the teacher's key
        ''' when one is attached and is left unchanged when the reference is cleared.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherActivities.Contains(Me) Then
                previousValue.tblTeacherActivities.Remove(Me)
            End If

            If tblTeacher IsNot Nothing Then
                If Not tblTeacher.tblTeacherActivities.Contains(Me) Then
                    tblTeacher.tblTeacherActivities.Add(Me)
                End If

                TeacherID = tblTeacher.TeacherID
            End If
            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblTeacher") AndAlso ChangeTracker.OriginalValues("tblTeacher") Is tblTeacher Then
                    ChangeTracker.OriginalValues.Remove("tblTeacher")
                Else
                    ChangeTracker.RecordOriginalValue("tblTeacher", previousValue)
                End If
                If tblTeacher IsNot Nothing AndAlso Not tblTeacher.ChangeTracker.ChangeTrackingEnabled Then
                    tblTeacher.StartTracking()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
