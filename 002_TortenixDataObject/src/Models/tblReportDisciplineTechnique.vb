' Represents the link between a report discipline and a report technique, with a position and an
' archive flag, as a self-tracking entity with two parent references and a child collection of
' pupil provision levels. Each parent setter runs its own fixup, which moves the object between
' that parent's tblReportDisciplineTechniques collections and copies the parent key into
' ReportDiscipline or ReportTechnique. Additions to and removals from
' tblReportPupilProvisionLevels run a handler that sets or clears each child's back-reference.
' Scalar edits record original values and mark the object Modified through OnPropertyChanged.
' While IsDeserializing is set, every fixup returns at once, and OnDeserializedMethod enables
' tracking when the graph is complete.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference keeps object identity across serialization, so two parents that share this link and
''' the link itself round-trip as single instances; the KnownType entries cover both parent types
''' and the child type.
''' </summary>
<Serializable(), DataContract(IsReference:=True)> _
<KnownType(GetType(tblReportDiscipline))> _
<KnownType(GetType(tblReportTechnique))> _
<KnownType(GetType(tblReportPupilProvisionLevel))> _
Public Class tblReportDisciplineTechnique
    Implements IObjectWithChangeTracker, INotifyPropertyChanged
    Private _reportDisciplineTechnique As Guid
    Private _reportDiscipline As Guid
    Private _reportTechnique As Guid
    Private _position As Short
    Private _archive As Boolean

    ''' <summary>
    ''' Each parent reference must agree with its matching key field whenever it is set; the child
    ''' collection is created on first read.
    ''' </summary>
    Private _tblReportDiscipline As tblReportDiscipline
    Private _tblReportTechnique As tblReportTechnique
    Private _tblReportPupilProvisionLevels As TrackableCollection(Of tblReportPupilProvisionLevel)

    ''' <summary>
    ''' Values go through the setters, so any that differ from the field default raise
    ''' PropertyChanged. Position = 0 already equals the Short default, so its setter records and
    ''' raises nothing.
    ''' </summary>
    Public Sub New()
        ReportDisciplineTechnique = Guid.NewGuid()
        ReportDiscipline = New Guid()
        ReportTechnique = New Guid()
        Position = 0
        Archive = False
    End Sub

    ''' <summary>
    ''' Reads the backing field directly, so it returns the same Guid as the
    ''' ReportDisciplineTechnique property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _reportDisciplineTechnique
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Report Discipline Technique"
    End Function

    ''' <summary>
    ''' Returns the two foreign keys and the two plain scalars; the key and the navigation
    ''' properties are excluded.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim rc As New List(Of String)
        rc.Add("ReportDiscipline")
        rc.Add("ReportTechnique")
        rc.Add("Position")
        rc.Add("Archive")
        Return rc
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' Names are lower-cased first, so "ReportDiscipline" gives tblReportDiscipline and
        ' "REPORTTECHNIQUE" gives tblReportTechnique; "Position" or any other name returns
        ' Nothing.
        Select Case ForeignKeyPropertyName.ToLower()
            Case "reportdiscipline" : Return GetType(tblReportDiscipline)
            Case "reporttechnique" : Return GetType(tblReportTechnique)
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblReportDisciplineTechniques"
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Only an exact tblReportPupilProvisionLevel type matches; adding goes through the
        ' collection, so FixuptblReportPupilProvisionLevels sets the child's back-reference and,
        ' when tracking is on, records the addition. Any other type returns False.
        Select Case Entity.GetType
            Case GetType(tblReportPupilProvisionLevel) : tblReportPupilProvisionLevels.Add(CType(Entity, tblReportPupilProvisionLevel))
            Case Else : Return False
        End Select
        Return True
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblReportPupilProvisionLevel) : tblReportPupilProvisionLevels.Remove(CType(Entity, tblReportPupilProvisionLevel))
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Copies the object by a serialize-and-read round trip in memory; the copy brings along every
    ''' entity reachable through the data-member navigation properties and ends with tracking
    ''' enabled.
    ''' </summary>
    Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New DataContractSerializer(GetType(tblReportDisciplineTechnique))
        Using ms As New MemoryStream()
            serializer.WriteObject(ms, Me)
            ' ReadObject must start from the first byte written, not from the end of the stream.
            ms.Position = 0
            Return CType(serializer.ReadObject(ms), tblReportDisciplineTechnique)
        End Using
    End Function

    <DataMember()> _
    Public Property ReportDisciplineTechnique As Guid
        Get
            Return _reportDisciplineTechnique
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_reportDisciplineTechnique, value)) Then
                ' A key change is allowed only before tracking or in the Added state; otherwise it
                ' throws and the key field is left untouched.
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'ReportDisciplineTechnique' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _reportDisciplineTechnique = value
                OnPropertyChanged("ReportDisciplineTechnique")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property ReportDiscipline As Guid
        Get
            Return _reportDiscipline
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_reportDiscipline, value)) Then
                ' The old key is recorded before the parent check, so the tracker keeps the value
                ' the foreign key had before this change.
                ChangeTracker.RecordOriginalValue("ReportDiscipline", _reportDiscipline)
                If (Not IsDeserializing) Then
                    ' Example: the parent has key D1 and ReportDiscipline is set to D2, so the
                    ' parent is set to Nothing, its fixup removes this link from that parent's
                    ' collection, and then D2 is stored. Skipped during deserialization, when the
                    ' parent may be read before the key.
                    If (tblReportDiscipline IsNot Nothing) AndAlso (Not Object.Equals(tblReportDiscipline.ReportDiscipline, value)) Then
                        tblReportDiscipline = Nothing
                    End If
                End If
                _reportDiscipline = value
                OnPropertyChanged("ReportDiscipline")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property ReportTechnique As Guid
        Get
            Return _reportTechnique
        End Get
        Set(value As Guid)
            If (Not Object.Equals(_reportTechnique, value)) Then
                ChangeTracker.RecordOriginalValue("ReportTechnique", _reportTechnique)
                If (Not IsDeserializing) Then
                    ' Works the same way for the technique parent, independently of the discipline
                    ' parent: changing one foreign key never drops the other reference.
                    If (tblReportTechnique IsNot Nothing) AndAlso (Not Object.Equals(tblReportTechnique.ReportTechnique, value)) Then
                        tblReportTechnique = Nothing
                    End If
                End If
                _reportTechnique = value
                OnPropertyChanged("ReportTechnique")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property Position As Short
        Get
            Return _position
        End Get
        Set(value As Short)
            ' Object.Equals compares the boxed Short values, so setting 3 over 3 records nothing
            ' and leaves the state alone.
            If (Not Object.Equals(_position, value)) Then
                ChangeTracker.RecordOriginalValue("Position", _position)
                _position = value
                OnPropertyChanged("Position")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property Archive As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            If (Not Object.Equals(_archive, value)) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property tblReportDiscipline As tblReportDiscipline
        Get
            Return _tblReportDiscipline
        End Get
        Set(value As tblReportDiscipline)
            ' Same-reference assignments are ignored. The field is updated before the fixup, which
            ' reads the new parent from the property and gets the old one as previousValue.
            If (Not Object.ReferenceEquals(_tblReportDiscipline, value)) Then
                Dim previousValue As tblReportDiscipline = _tblReportDiscipline
                _tblReportDiscipline = value
                FixuptblReportDiscipline(previousValue)
                OnNavigationPropertyChanged("tblReportDiscipline")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property tblReportTechnique As tblReportTechnique
        Get
            Return _tblReportTechnique
        End Get
        Set(value As tblReportTechnique)
            ' Mirrors the discipline parent setter, with its own fixup and its own original-value
            ' entry.
            If (Not Object.ReferenceEquals(_tblReportTechnique, value)) Then
                Dim previousValue As tblReportTechnique = _tblReportTechnique
                _tblReportTechnique = value
                FixuptblReportTechnique(previousValue)
                OnNavigationPropertyChanged("tblReportTechnique")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property tblReportPupilProvisionLevels As TrackableCollection(Of tblReportPupilProvisionLevel)
        Get
            ' Created on first read, with the change handler attached at once, so no addition can
            ' bypass the fixup.
            If (_tblReportPupilProvisionLevels Is Nothing) Then
                _tblReportPupilProvisionLevels = New TrackableCollection(Of tblReportPupilProvisionLevel)()
                AddHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
            End If
            Return _tblReportPupilProvisionLevels
        End Get
        Set(value As TrackableCollection(Of tblReportPupilProvisionLevel))
            If (Not Object.ReferenceEquals(_tblReportPupilProvisionLevels, value)) Then
                ' Replacing the collection while tracking is on would skip the per-item change
                ' records, so it throws instead.
                If (ChangeTracker.ChangeTrackingEnabled) Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If (_tblReportPupilProvisionLevels IsNot Nothing) Then
                    RemoveHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
                End If
                _tblReportPupilProvisionLevels = value
                If (_tblReportPupilProvisionLevels IsNot Nothing) Then
                    AddHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
                End If
                OnNavigationPropertyChanged("tblReportPupilProvisionLevels")
            End If
        End Set
    End Property

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        ' An Unchanged or Modified object becomes Modified; Added and Deleted keep their state so
        ' that the pending insert or delete is not turned into an update.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        ' Raises the event without touching the tracker state; a reference swap alone does not
        ' mark the object Modified.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Binary serialization skips this field, while the DataMember property below still carries the
    ''' tracker for the data contract serializer.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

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
            ' Detaching from the old tracker before attaching to the new one keeps exactly one
            ' live subscription.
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
        ' The transition to Deleted cuts both parent links and empties the child collection, so
        ' related entities stop pointing at a deleted link.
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

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Enabled only after all members are read, so the assignments made by the serializer are
        ' not recorded as edits.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    Protected Overridable Sub ClearNavigationProperties()
        ' Each assignment of Nothing runs its own parent fixup, and Clear is routed through the
        ' child collection's handler.
        tblReportDiscipline = Nothing
        tblReportTechnique = Nothing
        tblReportPupilProvisionLevels.Clear()
    End Sub

    Private Sub FixuptblReportDiscipline(previousValue As tblReportDiscipline)
        If (IsDeserializing) Then
            Return
        End If

        ' Checking Contains before Remove and before Add keeps each parent's list free of
        ' duplicates and stops the two-way update when the parent side calls back.
        If (previousValue IsNot Nothing AndAlso previousValue.tblReportDisciplineTechniques.Contains(Me)) Then
            previousValue.tblReportDisciplineTechniques.Remove(Me)
        End If

        If (tblReportDiscipline IsNot Nothing) Then
            If (Not tblReportDiscipline.tblReportDisciplineTechniques.Contains(Me)) Then
                tblReportDiscipline.tblReportDisciplineTechniques.Add(Me)
            End If

            ' Copies the parent's key into the foreign key; the values match, so the foreign-key
            ' setter keeps the reference. A Nothing parent leaves the foreign key as it was.
            ReportDiscipline = tblReportDiscipline.ReportDiscipline
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' Setting the parent back to the recorded original removes the entry, because the
            ' change has been undone; otherwise the previous parent is recorded. Example: changing
            ' D1 to D2 records D1, and changing D2 back to D1 removes it.
            If (ChangeTracker.OriginalValues.ContainsKey("tblReportDiscipline") AndAlso (ChangeTracker.OriginalValues("tblReportDiscipline") Is tblReportDiscipline)) Then
                ChangeTracker.OriginalValues.Remove("tblReportDiscipline")
            Else
                ChangeTracker.RecordOriginalValue("tblReportDiscipline", previousValue)
            End If
            ' The new parent gets StartTracking when its own tracker is not enabled, so both sides
            ' of the link are tracked together.
            If (tblReportDiscipline IsNot Nothing AndAlso Not tblReportDiscipline.ChangeTracker.ChangeTrackingEnabled) Then
                tblReportDiscipline.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblReportTechnique(previousValue As tblReportTechnique)
        If (IsDeserializing) Then
            Return
        End If

        ' Same steps as the discipline fixup, applied to the technique parent's
        ' tblReportDisciplineTechniques and to the ReportTechnique key.
        If (previousValue IsNot Nothing AndAlso previousValue.tblReportDisciplineTechniques.Contains(Me)) Then
            previousValue.tblReportDisciplineTechniques.Remove(Me)
        End If

        If (tblReportTechnique IsNot Nothing) Then
            If (Not tblReportTechnique.tblReportDisciplineTechniques.Contains(Me)) Then
                tblReportTechnique.tblReportDisciplineTechniques.Add(Me)
            End If

            ReportTechnique = tblReportTechnique.ReportTechnique
        End If

        If (ChangeTracker.ChangeTrackingEnabled) Then
            ' Original-value handling for the technique parent has its own entry, separate from
            ' the discipline one.
            If (ChangeTracker.OriginalValues.ContainsKey("tblReportTechnique") AndAlso (ChangeTracker.OriginalValues("tblReportTechnique") Is tblReportTechnique)) Then
                ChangeTracker.OriginalValues.Remove("tblReportTechnique")
            Else
                ChangeTracker.RecordOriginalValue("tblReportTechnique", previousValue)
            End If
            If (tblReportTechnique IsNot Nothing AndAlso Not tblReportTechnique.ChangeTracker.ChangeTrackingEnabled) Then
                tblReportTechnique.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblReportPupilProvisionLevels(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblReportPupilProvisionLevel In e.NewItems
                ' Each added child's back-reference is set to this link, so the child agrees with
                ' the collection; when tracking is on, an untracked child gets StartTracking and
                ' the addition is recorded.
                item.tblReportDisciplineTechnique = Me

                If (ChangeTracker.ChangeTrackingEnabled) Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblReportPupilProvisionLevels", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblReportPupilProvisionLevel In e.OldItems
                ' The reference is cleared only if the child still points at this link, so a child
                ' already reassigned elsewhere is not detached; the removal is recorded only while
                ' tracking is on.
                If (ReferenceEquals(item.tblReportDisciplineTechnique, Me)) Then
                    item.tblReportDisciplineTechnique = Nothing
                End If

                If (ChangeTracker.ChangeTrackingEnabled) Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblReportPupilProvisionLevels", item)
                End If
            Next
        End If
    End Sub
End Class
End Namespace
