' Holds one pupil course tuition row as a self-tracking entity that can be data-bound and
' serialized. Each primitive setter passes the old value to ChangeTracker.RecordOriginalValue and
' then calls OnPropertyChanged, which marks a tracked entity Modified and raises PropertyChanged.
' FixuptblPupilTuition keeps the single parent reference, tblPupilTuition, in step with the
' PupilTuitionID foreign key and with the parent's tblPupilCourseTuitions collection. The
' deserialization hooks switch that fixup off while the DataContract serializer rebuilds the
' object, then enable tracking, which is also how Clone returns a tracked copy.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO
Imports Newtonsoft.Json


Namespace Models
    ''' <summary>
    ''' IsReference makes the DataContract serializer keep object identity, so the parent, and its
    ''' collection pointing back to this row, are written once instead of looping. KnownType lets
    ''' tblPupilTuition instances appear in the graph.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblPupilTuition))> _
    Public Class tblPupilCourseTuition
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged


#Region "Primitive Properties"
        Private _pupilTuitionID As Guid
        <DataMember()> _
        Public Property PupilTuitionID() As Guid
            Get
                Return _pupilTuitionID
            End Get
            Set(ByVal value As Guid)
                If (PupilTuitionID <> value) Then
                    ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                    ' The foreign key and the parent reference are restored separately during
                    ' deserialization, in no fixed order, so the mismatch check is skipped then.
                    If Not IsDeserializing Then
                        ' Example: the attached parent has ID A and the ID is set to B, so
                        ' tblPupilTuition becomes Nothing and its fixup removes this row from A's
                        ' collection. When the fixup itself assigns A's own ID, the IDs match and
                        ' the reference stays.
                        If Me.tblPupilTuition IsNot Nothing Then
                            If Me.tblPupilTuition.PupilTuitionID <> value Then
                                Me.tblPupilTuition = Nothing
                            End If
                        End If
                    End If
                    _pupilTuitionID = value
                    OnPropertyChanged("PupilTuitionID")
                End If
            End Set
        End Property

        Private _pupilCourseTuition As Guid
        <DataMember()> _
        Public Property PupilCourseTuition() As Guid
            Get
                Return _pupilCourseTuition
            End Get
            Set(ByVal value As Guid)
                If (PupilCourseTuition <> value) Then
                    ' EntityKey returns this value, so once tracking is on it may change only
                    ' while the entity is still Added; otherwise the setter throws before touching
                    ' the field.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> Models.ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'PupilCourseTuition' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _pupilCourseTuition = value
                    OnPropertyChanged("PupilCourseTuition")
                End If
            End Set
        End Property

        Private _prevYearsInTuition As Byte
        <DataMember()> _
        Public Property PrevYearsInTuition() As Byte
            Get
                Return _prevYearsInTuition
            End Get
            Set(ByVal value As Byte)
                If (PrevYearsInTuition <> value) Then
                    ChangeTracker.RecordOriginalValue("PrevYearsInTuition", _prevYearsInTuition)
                    _prevYearsInTuition = value
                    OnPropertyChanged("PrevYearsInTuition")
                End If
            End Set
        End Property

        Private _courseStartGrade As String
        <DataMember()> _
        Public Property CourseStartGrade() As String
            Get
                Return _courseStartGrade
            End Get
            Set(ByVal value As String)
                ' Equals is used instead of <> because VB's <> treats Nothing and an empty string
                ' as equal, and a switch between them would otherwise go unrecorded.
                If (Not Equals(_courseStartGrade, value)) Then
                    ChangeTracker.RecordOriginalValue("CourseStartGrade", _courseStartGrade)
                    _courseStartGrade = value
                    OnPropertyChanged("CourseStartGrade")
                End If
            End Set
        End Property

        Private _requiresAudition As Boolean
        <DataMember()> _
        Public Property RequiresAudition() As Boolean
            Get
                Return _requiresAudition
            End Get
            Set(ByVal value As Boolean)
                If (RequiresAudition <> value) Then
                    ChangeTracker.RecordOriginalValue("RequiresAudition", _requiresAudition)
                    _requiresAudition = value
                    OnPropertyChanged("RequiresAudition")
                End If
            End Set
        End Property

        Private _unaccompaniedLeaver As Boolean
        <DataMember()> _
            Public Property UnaccompaniedLeaver() As Boolean
            Get
                Return _unaccompaniedLeaver
            End Get
            Set(ByVal value As Boolean)
                If (UnaccompaniedLeaver <> value) Then
                    ChangeTracker.RecordOriginalValue("UnaccompaniedLeaver", _unaccompaniedLeaver)
                    _unaccompaniedLeaver = value
                    OnPropertyChanged("UnaccompaniedLeaver")
                End If
            End Set
        End Property


#End Region

#Region "Navigation Properties"

        Private _tblPupilTuition As tblPupilTuition
        <DataMember()> _
        Public Property tblPupilTuition() As tblPupilTuition
            Get
                Return _tblPupilTuition
            End Get
            Set(ByVal value As tblPupilTuition)
                ' Only a different reference counts as a change. The field is assigned before the
                ' fixup so that the fixup sees the new parent, while previousValue lets it detach
                ' from the old one.
                If (Not ReferenceEquals(_tblPupilTuition, value)) Then
                    Dim previousValue As tblPupilTuition = Me._tblPupilTuition
                    _tblPupilTuition = value
                    FixuptblPupilTuition(previousValue)
                    OnNavigationPropertyChanged("tblPupilTuition")
                End If
            End Set
        End Property

#End Region

#Region "ChangeTracking"


        ''' <summary>
        ''' Added and Deleted keep their state, so a pending insert or delete is never turned into
        ''' an update. Reading ChangeTracker here creates the tracker on first use.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((Me.ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted)) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Field-based serialization of this Serializable type skips the tracker field; under the
        ''' DataContract serializer the tracker travels through the ChangeTracker property instead.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' The getter creates the tracker on first read with HandleObjectStateChanging attached.
        ''' The setter moves that handler from the old tracker to the new one, so only the current
        ''' tracker triggers the delete cleanup.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (_changeTracker Is Nothing) Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                If (Not _changeTracker Is Nothing) Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If (Not _changeTracker Is Nothing) Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Clearing the parent reference on the way to Deleted goes through FixuptblPupilTuition,
        ''' which takes this row out of the parent's collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Once the read completes, tracking is enabled, so an object read from a stream, including
        ''' a Clone result, records later changes.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblPupilTuition = Nothing
        End Sub

        ''' <summary>
        ''' The fixup leaves the old parent's collection and joins the new one without adding a
        ''' duplicate. It then copies the parent's ID into the foreign key and, when tracking is on,
        ''' records the reference change.
        ''' </summary>
        Private Sub FixuptblPupilTuition(ByVal previousValue As tblPupilTuition)
            If Me.IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblPupilCourseTuitions.Contains(Me) Then
                previousValue.tblPupilCourseTuitions.Remove(Me)
            End If

            If (Me.tblPupilTuition IsNot Nothing) Then
                If (Not Me.tblPupilTuition.tblPupilCourseTuitions.Contains(Me)) Then
                    Me.tblPupilTuition.tblPupilCourseTuitions.Add(Me)
                End If
                Me.PupilTuitionID = Me.tblPupilTuition.PupilTuitionID

            End If
            ' Example: replacing P1 with P2 records P1 as the original; switching back to P1 finds
            ' P1 stored under the key and removes the entry, so a reverted change leaves no
            ' original value behind.
            If Me.ChangeTracker.ChangeTrackingEnabled Then
                If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilTuition") _
                    AndAlso (Me.ChangeTracker.OriginalValues("tblPupilTuition") Is Me.tblPupilTuition) Then
                    Me.ChangeTracker.OriginalValues.Remove("tblPupilTuition")
                Else
                    Me.ChangeTracker.RecordOriginalValue("tblPupilTuition", previousValue)
                End If
                If (Me.tblPupilTuition IsNot Nothing) AndAlso (Not Me.tblPupilTuition.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblPupilTuition.StartTracking()
                End If
            End If
        End Sub


#End Region

#Region "Constructor"

        ''' <summary>
        ''' The key gets a fresh Guid. Nothing assigned to a Guid is Guid.Empty, the field's
        ''' default, so that line and the zero and False lines hit the setters' equality checks and
        ''' change nothing.
        ''' </summary>
        Public Sub New()
            Me.PupilCourseTuition = System.Guid.NewGuid()
            Me.PupilTuitionID = Nothing
            Me.PrevYearsInTuition = 0
            Me.CourseStartGrade = ""
            Me.RequiresAudition = False
            Me.UnaccompaniedLeaver = False
        End Sub
#End Region

#Region "Entity Information"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _pupilCourseTuition
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Pupil Course Tuition"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("PupilTuitionID")
            properties.Add("PrevYearsInTuition")
            properties.Add("CourseStartGrade")
            properties.Add("RequiresAudition")
            properties.Add("UnaccompaniedLeaver")
            Return properties
        End Function

        ''' <summary>
        ''' Matching ignores case through ToLower; for example "PupilTuitionID" maps to
        ''' tblPupilTuition, and any other name returns Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "pupiltuitionid"
                    Return GetType(tblPupilTuition)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblPupilCourseTuitions"
        End Function

        ''' <summary>
        ''' This entity owns no child collections, so this method and RemoveEntityFromCollection
        ''' return False for any non-null entity.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' The copy is a deep one, made by a DataContract round trip through memory: the referenced
        ''' parent and whatever the serializer reaches from it are copied too. Position is reset so
        ''' that ReadObject starts at the beginning of what was written.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblPupilCourseTuition))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblPupilCourseTuition)
            End Using
        End Function

#End Region


    End Class
End Namespace
