' Self-tracking entity that links a pupil to a school over a start and optional end date. Scalar
' setters store the old value in the ObjectChangeTracker and then call OnPropertyChanged, which
' moves the tracker state to Modified. The tblSchool and tblPupil setters call fixup routines that
' keep the parent's tblPupilSchools collection and this entity's foreign key in step, and record
' the replaced reference. While deserializing, the IsDeserializing flag suspends those fixups and
' the foreign-key checks. Afterwards tracking is switched on, and a later move to Deleted clears
' both navigation references through the tracker's ObjectStateChanging event.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models

<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblSchool))>
<KnownType(GetType(tblPupil))>
Public Class tblPupilSchool
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    Private _pupilSchool As Guid
    <DataMember()>
    Public Property PupilSchool() As Guid
        Get
            Return _pupilSchool
        End Get
        Set(value As Guid)
            ' Object.Equals compares the boxed Guids by value, so assigning the current value
            ' changes nothing and raises no event.
            If (Not Object.Equals(_pupilSchool, value)) Then
                ' Unlike the other scalars, the key is never written to the tracker's original
                ' values. A tracked entity may only take a new key while it is in the Added state.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'PupilSchool' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _pupilSchool = value
                OnPropertyChanged("PupilSchool")
            End If
        End Set
    End Property

    Private _schoolID As Guid
    <DataMember()>
    Public Property SchoolID() As Guid
        Get
            Return _schoolID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_schoolID, value)) Then

                ' The old id is recorded before the field is overwritten, so the tracker keeps the
                ' value the entity had before this change.
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                ' A loaded school whose id no longer matches is dropped, so the reference and the
                ' foreign key cannot disagree. Clearing it runs FixuptblSchool, which removes this
                ' entity from that school's collection. The check is skipped during
                ' deserialization because the reference may not be populated yet.
                If (Not IsDeserializing) Then
                    If (Me.tblSchool IsNot Nothing AndAlso Not Object.Equals(Me.tblSchool.SchoolID, value)) Then
                        Me.tblSchool = Nothing
                    End If
                End If

                _schoolID = value
                OnPropertyChanged("SchoolID")
            End If
        End Set
    End Property

    Private _pupilID As Guid
    <DataMember()>
    Public Property PupilID() As Guid
        Get
            Return _pupilID
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_pupilID, value)) Then

                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                If (Not IsDeserializing) Then
                    ' Same rule as SchoolID: a pupil reference with a different PupilID is
                    ' cleared, which also removes this entity from that pupil's collection.
                    If (Me.tblPupil IsNot Nothing AndAlso Not Object.Equals(Me.tblPupil.PupilID, value)) Then
                        Me.tblPupil = Nothing
                    End If
                End If

                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property

    Private _startDate As DateTime
    <DataMember()>
    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(value As DateTime)
            If (Not Object.Equals(_startDate, value)) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Private _endDate As Nullable(Of DateTime)
    <DataMember()>
    Public Property EndDate() As Nullable(Of DateTime)
        Get
            Return _endDate
        End Get
        Set(value As Nullable(Of DateTime))
            ' When both values are Nothing they box to null and compare equal, so clearing an
            ' already empty EndDate records nothing.
            If (Not Object.Equals(_endDate, value)) Then
                ChangeTracker.RecordOriginalValue("EndDate", _endDate)
                _endDate = value
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    Private _tblSchool As tblSchool
    <DataMember()>
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set(value As tblSchool)
            ' Reference comparison means a different instance carrying the same SchoolID still
            ' counts as a change and runs the fixup.
            If (Not Object.ReferenceEquals(_tblSchool, value)) Then
                Dim previousValue = _tblSchool
                _tblSchool = value
                ' The field is assigned first because FixuptblSchool reads the new value from
                ' Me.tblSchool and receives the old one as a parameter.
                FixuptblSchool(previousValue)
                ' The navigation change itself leaves the state alone. The state changes only if
                ' the fixup assigns a different SchoolID through that setter.
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property

    Private _tblPupil As tblPupil
    <DataMember()>
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(value As tblPupil)
            If (Not Object.ReferenceEquals(_tblPupil, value)) Then
                Dim previousValue = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted are kept as they are, so a new entity still inserts and a removed one
        ' still deletes after an edit. Any other state becomes Modified.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' NonSerialized affects only binary serialization. The DataMember property below still carries
    ''' the tracker through DataContractSerializer.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created lazily on first access, and the handler is attached at once
            ' so the Deleted cleanup works for that tracker too.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' The handler is detached from the outgoing tracker, so its later state changes cannot
            ' clear this entity's references.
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
        ' Setting both references to Nothing runs the fixups, which take this entity out of the
        ' school's and pupil's tblPupilSchools collections.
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
        Me.IsDeserializing = True
    End Sub
    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        ' A deserialized entity, including one produced by Clone, therefore comes back with
        ' tracking enabled.
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblSchool = Nothing
        Me.tblPupil = Nothing
    End Sub
    ''' <summary>
    ''' The constructor goes through the setters, but only PupilSchool actually changes. StartDate,
    ''' EndDate and the two ids are assigned their default values, which the Equals checks treat as
    ''' no change.
    ''' </summary>
    Public Sub New()
        Me.PupilSchool = Guid.NewGuid()
        Me.StartDate = DateTime.MinValue
        Me.EndDate = Nothing
        Me.PupilID = Guid.Empty
        Me.SchoolID = Guid.Empty
    End Sub

    Private Sub FixuptblSchool(previousValue As tblSchool)
        ' Fixup is skipped while deserializing so objects are not modified before all their
        ' members are filled in.
        If Me.IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblPupilSchools.Contains(Me) Then
            previousValue.tblPupilSchools.Remove(Me)
        End If
        If Me.tblSchool IsNot Nothing Then
            ' The Contains guard prevents the same link being added twice to the school's
            ' collection.
            If Not Me.tblSchool.tblPupilSchools.Contains(Me) Then
                Me.tblSchool.tblPupilSchools.Add(Me)
            End If
            ' Copying the key goes through the SchoolID setter, which keeps tblSchool because the
            ' ids now match.
            Me.SchoolID = Me.tblSchool.SchoolID
        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' If the reference is set back to the recorded original, the entry is dropped because
            ' the change has been undone. For example, A to B records A, and then B back to A
            ' finds A and removes the entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso Me.ChangeTracker.OriginalValues("tblSchool") Is Me.tblSchool Then
                Me.ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            ' Attaching a school that is not being tracked starts tracking on it as well.
            If Me.tblSchool IsNot Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblSchool.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblPupil(previousValue As tblPupil)
        If Me.IsDeserializing Then
            Return
        End If
        If previousValue IsNot Nothing AndAlso previousValue.tblPupilSchools.Contains(Me) Then
            previousValue.tblPupilSchools.Remove(Me)
        End If
        If Me.tblPupil IsNot Nothing Then
            If Not Me.tblPupil.tblPupilSchools.Contains(Me) Then
                Me.tblPupil.tblPupilSchools.Add(Me)
            End If
            ' The pupil's id is copied through the PupilID setter, which keeps tblPupil because
            ' the ids match.
            Me.PupilID = Me.tblPupil.PupilID
        End If
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            ' This follows the same undo rule as the school fixup: returning to the recorded
            ' original pupil removes the "tblPupil" entry.
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso Me.ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupil.StartTracking()
            End If
        End If
    End Sub

#Region "IBaseEntity Members"
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        ' The field is returned directly, so no change tracking is involved.
        Return Me._pupilSchool
    End Function
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil School"
    End Function
    ''' <summary>
    ''' Only the two foreign keys and the two dates are listed. The PupilSchool key and the
    ''' navigation references are left out.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim DataboundProps As New List(Of String)
        DataboundProps.Add("SchoolID")
        DataboundProps.Add("PupilID")
        DataboundProps.Add("StartDate")
        DataboundProps.Add("EndDate")
        Return DataboundProps
    End Function
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' The name is lower-cased, so "SchoolId" and "SCHOOLID" both return tblSchool. Any name
        ' other than the two foreign keys returns Nothing.
        Dim LoweredFKName As String = ForeignKeyPropertyName.ToLower
        Select Case LoweredFKName
            Case "schoolid"
                Return GetType(tblSchool)
            Case "pupilid"
                Return GetType(tblPupil)
        End Select
        Return Nothing
    End Function
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPupilSchools"
    End Function
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Return False
    End Function
    ''' <summary>
    ''' The clone is a DataContractSerializer round trip through memory. The tracker and the
    ''' referenced school and pupil are data members too, so they are copied with it. IsReference
    ''' keeps objects that appear more than once shared within the copy.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblPupilSchool))
        Using ms As New IO.MemoryStream
            serializer.WriteObject(ms, Me)
            ms.Position = 0
            Return DirectCast(serializer.ReadObject(ms), tblPupilSchool)
        End Using
    End Function
#End Region

End Class
End Namespace
