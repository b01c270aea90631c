' Holds one teacher qualification row as a self-tracking entity: a Guid key, a description, and a
' TeacherID kept in step with a single tblTeacher reference. Scalar setters ignore equal values,
' pass the old value to the ChangeTracker and call OnPropertyChanged, which marks the entity
' Modified unless it is Added or Deleted. Setting tblTeacher runs FixuptblTeacher, which moves
' this row between teachers' tblTeacherQualifications collections and copies the teacher's key,
' while setting a mismatching TeacherID drops the loaded teacher. The rewiring is skipped while
' IsDeserializing is set, and tracking is enabled once deserialization completes.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
<Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblTeacher))> _
    Public Class tblTeacherQualification
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"

        ''' <summary>
        ''' Changing the key throws InvalidOperationException once tracking is enabled, unless the
        ''' state is Added. The constructor assigns its fresh Guid through this setter.
        ''' </summary>
        <DataMember()> _
        Public Property TeacherQualification() As Guid
            Get
                Return _teacherQualification
            End Get
            Set(ByVal value As Guid)
                If _teacherQualification <> value Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'TeacherQualification' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _teacherQualification = value
                    OnPropertyChanged("TeacherQualification")
                End If
            End Set
        End Property
        Private _teacherQualification As Guid

        <DataMember()> _
        Public Property TeacherID() As Guid
            Get
                Return _teacherID
            End Get
            Set(ByVal value As Guid)
                If _teacherID <> value Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)
                    ' Outside deserialization, a loaded teacher with a different TeacherID is
                    ' dropped, which runs FixuptblTeacher and removes this row from that teacher's
                    ' collection. FixuptblTeacher's own TeacherID assignment always matches its
                    ' teacher, so it never triggers this.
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
        Public Property QualificationDsc() As String
            Get
                Return _qualificationDsc
            End Get
            Set(ByVal value As String)
                ' Object.Equals accepts Nothing on either side, so going from Nothing to text or
                ' the reverse is compared without a null reference error. An empty string and
                ' Nothing count as different.
                If Not Object.Equals(_qualificationDsc, value) Then
                    ChangeTracker.RecordOriginalValue("QualificationDsc", _qualificationDsc)
                    _qualificationDsc = value
                    OnPropertyChanged("QualificationDsc")
                End If
            End Set
        End Property
        Private _qualificationDsc As String

#End Region
#Region "Navigation Properties"

        <DataMember()> _
        Public Property tblTeacher() As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(ByVal value As tblTeacher)
                ' Compared by reference, and the field is stored before the fixup so
                ' FixuptblTeacher reads the new teacher from Me.tblTeacher and the old one from
                ' previousValue.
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
        ''' QualificationDsc starts as an empty string, and because the field begins as Nothing this
        ''' counts as a change through OnPropertyChanged. The TeacherID assignment equals the
        ''' field's default and does nothing.
        ''' </summary>
        Sub New()
            Me.TeacherQualification = System.Guid.NewGuid
            Me.TeacherID = CType(Nothing, Guid)
            Me.QualificationDsc = ""
        End Sub

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._teacherQualification
        End Function
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Teacher Qualification"
        End Function
        ''' <summary>
        ''' Lists only the two non-key scalar columns, building a new list on each call.
        ''' </summary>
        Public Function GetDataboundProperties() As System.Collections.Generic.List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim _tmp As New List(Of String)
            _tmp.Add("TeacherID")
            _tmp.Add("QualificationDsc")
            Return _tmp
        End Function
        ''' <summary>
        ''' Matched case-insensitively, so "TeacherId" or "TEACHERID" return tblTeacher. Any other
        ''' name returns Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case "teacherid" : Return GetType(tblTeacher)
            End Select
            Return Nothing
        End Function
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblTeacherQualifications"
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
        ''' Round-trips the object through DataContractSerializer in memory, with the stream rewound
        ''' to 0 before reading. The copy includes ChangeTracker and the reachable teacher, and its
        ''' tracking ends up enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim _serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblTeacherQualification))
            Using MemoryStream As New System.IO.MemoryStream
                _serializer.WriteObject(MemoryStream, Me)
                MemoryStream.Position = 0
                Return CType(_serializer.ReadObject(MemoryStream), tblTeacherQualification)
            End Using
        End Function

#Region "ChangeTracking"


        ''' <summary>
        ''' Lazily created, with ObjectStateChanging moved from the old tracker to the new one on
        ''' assignment so only the current tracker triggers the delete handling.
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
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' On a move to Deleted, the teacher reference is cleared, which takes this row out of the
        ''' teacher's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
#Region "INotifyPropertyChanged Members"
        Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((ChangeTracker.State <> ObjectState.Added) AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region
#Region "Serialization"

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
            ' Tracking is switched on after every deserialization, so a later key change on the
            ' result throws unless the state is Added.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Private _isDeserializing As Boolean

#End Region

        ''' <summary>
        ''' Setting tblTeacher to Nothing runs the fixup, so this row leaves the teacher's
        ''' collection while TeacherID keeps its value.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblTeacher = Nothing
        End Sub
#End Region
#Region "Association Fixup"

        ''' <summary>
        ''' Removes this row from the old teacher's collection, adds it to the new one at most once,
        ''' and copies TeacherID. Clearing the teacher leaves TeacherID unchanged. If the reference
        ''' returns to the one stored as original, that entry is removed; otherwise previousValue is
        ''' recorded. A new teacher that is not yet tracking gets StartTracking.
        ''' </summary>
        Private Sub FixuptblTeacher(previousValue As tblTeacher)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblTeacherQualifications.Contains(Me) Then
                previousValue.tblTeacherQualifications.Remove(Me)
            End If
            If Me.tblTeacher IsNot Nothing Then
                If Not Me.tblTeacher.tblTeacherQualifications.Contains(Me) Then
                    Me.tblTeacher.tblTeacherQualifications.Add(Me)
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
