' Represents one record that links a pupil provision, a report discipline technique and a report
' level, identified by its own Guid key. Each Guid foreign key is kept in step with an optional
' reference to the matching parent object. Setting a foreign key drops a parent reference whose
' key no longer matches. Setting a parent reference runs a fixup that moves this object between
' the parents' tblReportPupilProvisionLevels collections, copies the parent's key into the foreign
' key and updates the tracker's original values. Primitive edits mark the tracker Modified, and a
' move to Deleted detaches every parent, while an IsDeserializing flag raised by the serializer
' callbacks suppresses reference clearing and fixups as a stream is read back.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Imports Tortenix.Manager
Imports Tortenix.Manager.DataObject
Namespace Models
''' <summary>
''' IsReference:=True writes repeated and circular references once and restores them as shared
''' instances, which matters because each parent's collection points back at this object; the
''' KnownType attributes name the three parent types reachable through the navigation properties.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblPupilProvision))> _
<KnownType(GetType(tblReportDisciplineTechnique))> _
<KnownType(GetType(tblReportLevel))> _
Public Class tblReportPupilProvisionLevel
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    #Region "Primitive Properties"

    ''' <summary>
    ''' Primary key. Once tracking is enabled it can only be changed while the object is still
    ''' Added; any other state throws. Assigning the Guid it already holds never throws, because the
    ''' equality check comes first.
    ''' </summary>
    <DataMember()> _
    Public Property ReportPupilProvisionLevel() As Guid
        Get
            Return _reportPupilProvisionLevel
        End Get
        Set
            If Not Object.Equals(_reportPupilProvisionLevel, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ReportPupilProvisionLevel' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _reportPupilProvisionLevel = value
                OnPropertyChanged("ReportPupilProvisionLevel")
            End If
        End Set
    End Property
    Private _reportPupilProvisionLevel As Guid

    <DataMember()> _
    Public Property ReportDisciplineTechnique() As Guid
        Get
            Return _reportDisciplineTechnique
        End Get
        Set
            If Not Object.Equals(_reportDisciplineTechnique, value) Then
                ' The old key is handed to RecordOriginalValue before the field is overwritten,
                ' since after that assignment the previous value is gone.
                ChangeTracker.RecordOriginalValue("ReportDisciplineTechnique", _reportDisciplineTechnique)
                ' A parent reference whose key differs from the new value is dropped so the object
                ' and the key cannot disagree: with tblReportDisciplineTechnique holding key X,
                ' assigning Y clears the reference (its fixup takes this row out of that parent's
                ' collection) and only then stores Y. During deserialization the reference is left
                ' alone because keys and references are both being restored at that time.
                If Not IsDeserializing Then
                    If tblReportDisciplineTechnique IsNot Nothing AndAlso Not Object.Equals(tblReportDisciplineTechnique.ReportDisciplineTechnique, value) Then
                        tblReportDisciplineTechnique = Nothing
                    End If
                End If
                _reportDisciplineTechnique = value
                OnPropertyChanged("ReportDisciplineTechnique")
            End If
        End Set
    End Property
    Private _reportDisciplineTechnique As Guid

    <DataMember()> _
    Public Property ReportLevel() As Guid
        Get
            Return _reportLevel
        End Get
        Set
            ' Same pattern as ReportDisciplineTechnique, paired with the tblReportLevel reference.
            If Not Object.Equals(_reportLevel, value) Then
                ChangeTracker.RecordOriginalValue("ReportLevel", _reportLevel)
                If Not IsDeserializing Then
                    If tblReportLevel IsNot Nothing AndAlso Not Object.Equals(tblReportLevel.ReportLevel, value) Then
                        tblReportLevel = Nothing
                    End If
                End If
                _reportLevel = value
                OnPropertyChanged("ReportLevel")
            End If
        End Set
    End Property
    Private _reportLevel As Guid

    <DataMember()> _
    Public Property PupilProvision() As Guid
        Get
            Return _pupilProvision
        End Get
        Set
            ' Same pattern, paired with the tblPupilProvision reference.
            If Not Object.Equals(_pupilProvision, value) Then
                ChangeTracker.RecordOriginalValue("PupilProvision", _pupilProvision)
                If Not IsDeserializing Then
                    If tblPupilProvision IsNot Nothing AndAlso Not Object.Equals(tblPupilProvision.PupilProvision, value) Then
                        tblPupilProvision = Nothing
                    End If
                End If
                _pupilProvision = value
                OnPropertyChanged("PupilProvision")
            End If
        End Set
    End Property
    Private _pupilProvision As Guid

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' Compared by reference, so assigning a different instance with the same key still runs the
    ''' fixup. The field is set before FixuptblPupilProvision is called because the fixup reads the
    ''' new parent through the property and gets the old one only as its argument.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupilProvision() As tblPupilProvision
        Get
            Return _tblPupilProvision
        End Get
        Set
            If Not Object.ReferenceEquals(_tblPupilProvision, value) Then
                Dim previousValue = _tblPupilProvision
                _tblPupilProvision = value
                FixuptblPupilProvision(previousValue)
                OnNavigationPropertyChanged("tblPupilProvision")
            End If
        End Set
    End Property
    Private _tblPupilProvision As tblPupilProvision

    ''' <summary>
    ''' Same flow as tblPupilProvision, using FixuptblReportDisciplineTechnique.
    ''' </summary>
    <DataMember()> _
    Public Property tblReportDisciplineTechnique() As tblReportDisciplineTechnique
        Get
            Return _tblReportDisciplineTechnique
        End Get
        Set
            If Not Object.ReferenceEquals(_tblReportDisciplineTechnique, value) Then
                Dim previousValue = _tblReportDisciplineTechnique
                _tblReportDisciplineTechnique = value
                FixuptblReportDisciplineTechnique(previousValue)
                OnNavigationPropertyChanged("tblReportDisciplineTechnique")
            End If
        End Set
    End Property
    Private _tblReportDisciplineTechnique As tblReportDisciplineTechnique

    ''' <summary>
    ''' Same flow, using FixuptblReportLevel.
    ''' </summary>
    <DataMember()> _
    Public Property tblReportLevel() As tblReportLevel
        Get
            Return _tblReportLevel
        End Get
        Set
            If Not Object.ReferenceEquals(_tblReportLevel, value) Then
                Dim previousValue = _tblReportLevel
                _tblReportLevel = value
                FixuptblReportLevel(previousValue)
                OnNavigationPropertyChanged("tblReportLevel")
            End If
        End Set
    End Property
    Private _tblReportLevel As tblReportLevel

    #End Region
    #Region "ChangeTracking"

    #Region "Private"

    ''' <summary>
    ''' An edit moves any state other than Added or Deleted to Modified, so an edit never overwrites
    ''' those two states; listeners are notified in every case.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If (ChangeTracker.State <> ObjectState.Added _
                AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Only notifies listeners. The tracker state changes through the foreign key assignment that
    ''' the fixup makes, and only when that key actually differs.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #End Region

    ''' <summary>
    ''' The getter creates a tracker on first use and subscribes HandleObjectStateChanging, so any
    ''' member that touches ChangeTracker, including the constructor's key assignment, guarantees
    ''' one exists. The setter moves that subscription from the old tracker to the new one, so a
    ''' replaced tracker no longer drives this object.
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
        Set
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
    ''' Skipped by the runtime binary serializer; the data contract serializer writes the tracker
    ''' through the ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the state becomes Deleted, all three parent references are cleared through their
    ''' setters. Each fixup then removes this row from that parent's collection. The Guid foreign
    ''' keys keep their values, because fixups copy keys only from a non-Nothing parent.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    #End Region
    #Region "Deserialization Methods"

    ''' <summary>
    ''' Only the two serializer callbacks set this. While it is true, foreign key setters keep their
    ''' references and every fixup returns immediately.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clearing the flag first and then enabling tracking means an object read from a stream,
    ''' including every Clone result, starts tracked, and its key is fixed from then on unless it is
    ''' Added.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region
    #Region "Clone Method"

    Public Sub New()
        ' Every new instance gets its own key at construction.
        ReportPupilProvisionLevel = Guid.NewGuid()
        Me.ReportDisciplineTechnique = New Guid()
        Me.ReportLevel = New Guid()
    End Sub

    ''' <summary>
    ''' Reads the backing field directly instead of going through the property.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _reportPupilProvisionLevel
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Report Pupil Provision Level"
    End Function

    ''' <summary>
    ''' Lists the three foreign key property names, spelled so GetParentEntityType recognises each
    ''' of them once lower-cased.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Response As New List(Of String)
        Response.Add("ReportDisciplineTechnique")
        Response.Add("ReportLevel")
        Response.Add("PupilProvision")
        Return Response
    End Function

    ''' <summary>
    ''' Matching ignores case because the name is lower-cased first. An unrecognised name returns
    ''' Nothing, and a Nothing argument throws from ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select ForeignKeyPropertyName.ToLower
            Case "pupilprovision"
                Return GetType(tblPupilProvision)
            Case "reportdisciplinetechnique"
                Return GetType(tblReportDisciplineTechnique)
            Case "reportlevel"
                Return GetType(tblReportLevel)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Assigning through the navigation setters makes the fixups run. A reference that is already
    ''' Nothing is skipped by the ReferenceEquals check.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblPupilProvision = Nothing
        Me.tblReportDisciplineTechnique = Nothing
        Me.tblReportLevel = Nothing
    End Sub

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblReportPupilProvisionLevels"
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Dim EntityType As Type = Entity.GetType
        Select Case EntityType
        End Select
        Return False
    End Function

    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim EntityType As Type = Entity.GetType
        Select Case EntityType
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Produces a deep copy by writing this object to an in-memory stream and reading it back.
    ''' Position is reset to 0 so ReadObject starts where WriteObject began. Because the navigation
    ''' properties are data members, parents reachable from this row are copied with it.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dcSerializer As New DataContractSerializer(GetType(tblReportPupilProvisionLevel))
        Using msPurchase As New MemoryStream()
            dcSerializer.WriteObject(msPurchase, Me)
            msPurchase.Position = 0
            Clone = CType(dcSerializer.ReadObject(msPurchase), tblReportPupilProvisionLevel)
        End Using
    End Function

    #End Region

    #Region "Fixup Methods"

    ''' <summary>
    ''' Keeps both ends of the association consistent after tblPupilProvision changes. This is the
    ''' parent's collection, the foreign key and the tracker's original values.
    ''' </summary>
    Private Sub FixuptblPupilProvision(ByVal previousValue As tblPupilProvision)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        ' The Contains checks make each step repeatable: removing a row that is absent, or adding
        ' one that is already present, does nothing, so a collection already updated from the
        ' parent side gets no duplicate.
        If previousValue IsNot Nothing AndAlso previousValue.tblReportPupilProvisionLevels.Contains(Me) Then
            previousValue.tblReportPupilProvisionLevels.Remove(Me)
        End If

        If Me.tblPupilProvision IsNot Nothing Then
            If Not Me.tblPupilProvision.tblReportPupilProvisionLevels.Contains(Me) Then
                Me.tblPupilProvision.tblReportPupilProvisionLevels.Add(Me)
            End If

            ' Goes through the PupilProvision setter. Because the reference now carries that same
            ' key, the setter keeps it, and if the key is unchanged nothing is recorded or raised.
            Me.PupilProvision = Me.tblPupilProvision.PupilProvision
        End If

        ' Worked example: the reference moves from parent A to B, no entry exists, so A is
        ' recorded as the original. If it is later set back to A, the stored entry is A itself, so
        ' the entry is removed and the association no longer counts as changed.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupilProvision") _
                        AndAlso Me.ChangeTracker.OriginalValues("tblPupilProvision") Is Me.tblPupilProvision Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupilProvision")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblPupilProvision", previousValue)
            End If
            ' Starts tracking on a newly attached parent whose tracking is off, so both ends of
            ' the association are tracked together.
            If Me.tblPupilProvision IsNot Nothing AndAlso Not Me.tblPupilProvision.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblPupilProvision.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblPupilProvision, applied to the discipline technique's collection and
    ''' the ReportDisciplineTechnique key.
    ''' </summary>
    Private Sub FixuptblReportDisciplineTechnique(ByVal previousValue As tblReportDisciplineTechnique)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblReportPupilProvisionLevels.Contains(Me) Then
            previousValue.tblReportPupilProvisionLevels.Remove(Me)
        End If

        If Me.tblReportDisciplineTechnique IsNot Nothing Then
            If Not Me.tblReportDisciplineTechnique.tblReportPupilProvisionLevels.Contains(Me) Then
                Me.tblReportDisciplineTechnique.tblReportPupilProvisionLevels.Add(Me)
            End If

            Me.ReportDisciplineTechnique = Me.tblReportDisciplineTechnique.ReportDisciplineTechnique
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblReportDisciplineTechnique") _
                        AndAlso Me.ChangeTracker.OriginalValues("tblReportDisciplineTechnique") Is Me.tblReportDisciplineTechnique Then
                Me.ChangeTracker.OriginalValues.Remove("tblReportDisciplineTechnique")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblReportDisciplineTechnique", previousValue)
            End If
            If Me.tblReportDisciplineTechnique IsNot Nothing AndAlso Not Me.tblReportDisciplineTechnique.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblReportDisciplineTechnique.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps, applied to the report level's collection and the ReportLevel key.
    ''' </summary>
    Private Sub FixuptblReportLevel(ByVal previousValue As tblReportLevel)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblReportPupilProvisionLevels.Contains(Me) Then
            previousValue.tblReportPupilProvisionLevels.Remove(Me)
        End If

        If Me.tblReportLevel IsNot Nothing Then
            If Not Me.tblReportLevel.tblReportPupilProvisionLevels.Contains(Me) Then
                Me.tblReportLevel.tblReportPupilProvisionLevels.Add(Me)
            End If

            Me.ReportLevel = Me.tblReportLevel.ReportLevel
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblReportLevel") _
                        AndAlso Me.ChangeTracker.OriginalValues("tblReportLevel") Is Me.tblReportLevel Then
                Me.ChangeTracker.OriginalValues.Remove("tblReportLevel")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblReportLevel", previousValue)
            End If
            If Me.tblReportLevel IsNot Nothing AndAlso Not Me.tblReportLevel.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblReportLevel.StartTracking()
            End If
        End If
    End Sub

    #End Region

End Class

End Namespace
