' Represents one faculty record as a self-tracking entity: a Guid key, a description, an archive
' flag and a collection of tblTeacher children. Scalar setters report to an ObjectChangeTracker,
' which records original values, and they move the state to Modified. The teacher collection's
' CollectionChanged handler keeps each teacher's back-reference and the tracker's added and
' removed lists in step. Deserialization suppresses that fixup until it completes and then
' switches tracking on. A transition to Deleted empties the teacher collection through the
' state-changing handler.
Option Explicit On
Option Strict On

Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblTeacher))> _
    Public Class tblFaculty
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Each new record gets a fresh Guid key and an empty description rather than Nothing.
        ''' </summary>
        Public Sub New()
            Me.Faculty = Guid.NewGuid
            Me.FacultyDsc = ""
        End Sub

#Region "IRecordCard Methods"

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.FacultyDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.Faculty
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                ' The returned column name matches the key property Faculty.
                Return "Faculty"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Delete does not remove anything itself; it hands the record to MarkAsDeleted.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._faculty
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Faculty"
        End Function

        ''' <summary>
        ''' Only the description and archive flag are listed; the key and the teacher collection are
        ''' left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim dpl As New List(Of String)
            dpl.Add("FacultyDsc")
            dpl.Add("Archive")
            Return dpl
        End Function

#End Region

#Region "IObjectWithChangeTracker Methods"

        ''' <summary>
        ''' The entity declares no foreign keys, so every name falls to Case Else and yields
        ''' Nothing. Passing Nothing throws on ToLower before the Select runs.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim fkpn As String = ForeignKeyPropertyName.ToLower
            Select Case fkpn
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Select Case compares Type objects for equality, so only an exact tblTeacher matches.
        ''' Anything else returns False untouched. Adding raises CollectionChanged, so
        ''' FixuptblTeachers sets the back-reference and records the addition.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType

            Select Case entityType

                Case GetType(tblTeacher)
                    tblTeachers.Add(CType(Entity, tblTeacher))
                    Return True

                Case Else

            End Select

            Return False
        End Function

        ''' <summary>
        ''' The result of Remove is ignored, so True comes back even when the teacher was not in the
        ''' collection.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType

            Select Case entityType

                Case GetType(tblTeacher)
                    tblTeachers.Remove(CType(Entity, tblTeacher))
                    Return True

                Case Else

            End Select

            Return False
        End Function

        ''' <summary>
        ''' Copies the object by writing it to a memory stream and reading it back. KnownType lets
        ''' the teacher collection serialize, and IsReference keeps shared objects shared within the
        ''' copy. The copy's OnDeserialized callback enables tracking on it.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim dcs As New DataContractSerializer(GetType(tblFaculty))
            Using ms As New System.IO.MemoryStream
                dcs.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(dcs.ReadObject(ms), tblFaculty)
            End Using
        End Function

#End Region

#Region "Properties"

        Private _faculty As Guid
        <DataMember()> _
        Public Property Faculty() As Guid
            Get
                Return _faculty
            End Get
            Set(ByVal value As Guid)
                ' An equal value skips the guard, the assignment and the notification entirely.
                If Not Object.Equals(_faculty, value) Then
                    ' The key may change only while tracking is off or the object is still Added.
                    ' For example, a tracked object in the Modified state throws here.
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'Faculty' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _faculty = value
                    OnPropertyChanged("Faculty")
                End If
            End Set
        End Property

        Private _facultyDsc As String
        <DataMember()> _
        Public Property FacultyDsc() As String
            Get
                Return _facultyDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_facultyDsc, value) Then
                    ' The old value is recorded before it is overwritten, so the tracker can later
                    ' restore or compare it.
                    ChangeTracker.RecordOriginalValue("FacultyDsc", _facultyDsc)
                    _facultyDsc = value
                    OnPropertyChanged("FacultyDsc")
                End If
            End Set
        End Property

        Private _archive As Boolean
        <DataMember()> _
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _tblTeachers As TrackableCollection(Of tblTeacher)
        <DataMember()> _
        Public Property tblTeachers As TrackableCollection(Of tblTeacher)
            Get
                ' The collection is created lazily, and the fixup handler is attached once at
                ' creation.
                If _tblTeachers Is Nothing Then
                    _tblTeachers = New TrackableCollection(Of tblTeacher)
                    AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                End If
                Return _tblTeachers
            End Get
            Set(ByVal value As TrackableCollection(Of tblTeacher))
                ' Replacement is refused while tracking is enabled. The handler moves from the old
                ' collection to the new one, so edits to a discarded collection no longer touch
                ' these teachers.
                If Not Object.ReferenceEquals(_tblTeachers, value) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblTeachers IsNot Nothing Then
                        RemoveHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                    End If
                    _tblTeachers = value
                    If _tblTeachers IsNot Nothing Then
                        AddHandler _tblTeachers.CollectionChanged, AddressOf FixuptblTeachers
                    End If
                    ' Navigation changes notify listeners but do not mark the entity Modified.
                    OnNavigationPropertyChanged("tblTeachers")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted states are kept as they are; any other state becomes Modified. So
            ' a tracked Unchanged record becomes Modified on its first edit.
            If Me.ChangeTracker.State <> ObjectState.Added AndAlso Not (Me.ChangeTracker.State = ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private and reachable only through the INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The field is excluded from serialization, but the DataMember property below still
        ''' carries the tracker in data-contract serialization.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily on first access, so property setters never see
                ' Nothing here.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The state-changing handler is detached from the old tracker before the new one
                ' is hooked, so no tracker is left wired to this object twice.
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
            ' On deletion the teachers are cleared. Through FixuptblTeachers this detaches each
            ' teacher and, when tracking is on, records each removal.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' While this flag is set, FixuptblTeachers returns immediately, so teachers read from
            ' the stream are not re-recorded as additions.
            IsDeserializing = True
        End Sub

        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Tracking begins only after the whole object has been read, so values restored from
            ' the stream are not logged as edits.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblTeachers.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblTeachers(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' During deserialization the relationships come from the stream, so no fixup or
            ' tracking is applied here.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblTeacher In e.NewItems
                    ' Each added teacher is pointed back at this faculty, whatever parent it had
                    ' before.
                    item.tblFaculty = Me

                    If Me.ChangeTracker.ChangeTrackingEnabled Then

                        ' A teacher joining a tracked faculty starts tracking too, so its later
                        ' edits are captured.
                        If item.ChangeTracker.ChangeTrackingEnabled = False Then
                            item.StartTracking()

                        End If

                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblTeachers", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblTeacher In e.OldItems
                    ' The back-reference is cleared only if it still points here. A teacher
                    ' already reassigned to another faculty keeps its new parent.
                    If ReferenceEquals(item.tblFaculty, Me) Then
                        item.tblFaculty = Nothing
                    End If
                    If Me.ChangeTracker.ChangeTrackingEnabled Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblTeachers", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
