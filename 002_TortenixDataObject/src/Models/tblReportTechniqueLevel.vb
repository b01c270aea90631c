' Represents one record pairing a report technique with a report level, identified by its own Guid
' key, with each Guid foreign key mirrored by an optional parent reference. Foreign key setters
' drop a parent whose key no longer matches. Parent setters run a fixup that moves this object
' between the parents' tblReportTechniqueLevels collections, copies the parent key back and
' maintains the tracker's original values. Edits to primitive properties mark the tracker
' Modified, and a move to Deleted clears both parents. An IsDeserializing flag, raised between the
' serializer callbacks, holds off that reference handling while an object is read back.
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
''' Reference-preserving contract so a row held in both parents' collections comes back as one
''' shared instance; the known types are the two parent types.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblReportLevel))> _
<KnownType(GetType(tblReportTechnique))> _
Public Class tblReportTechniqueLevel
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    #Region "Primitive Properties"

    ''' <summary>
    ''' Key property. Changing it throws while tracking is enabled, unless the state is Added;
    ''' assigning the current value is a no-op and never throws.
    ''' </summary>
    <DataMember()> _
    Public Property ReportTechniqueLevel() As Guid
        Get
            Return _reportTechniqueLevel
        End Get
        Set
            If Not Object.Equals(_reportTechniqueLevel, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'ReportTechniqueLevel' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _reportTechniqueLevel = value
                OnPropertyChanged("ReportTechniqueLevel")
            End If
        End Set
    End Property
    Private _reportTechniqueLevel As Guid

    <DataMember()> _
    Public Property ReportTechnique() As Guid
        Get
            Return _reportTechnique
        End Get
        Set
            If Not Object.Equals(_reportTechnique, value) Then
                ' Hands RecordOriginalValue the old key before overwriting it.
                ChangeTracker.RecordOriginalValue("ReportTechnique", _reportTechnique)
                ' Outside deserialization, a tblReportTechnique whose key differs from the new
                ' value is set to Nothing. Its fixup removes this row from that parent's
                ' collection, and only then is the new key stored, so reference and key never
                ' disagree.
                If Not IsDeserializing Then
                    If tblReportTechnique IsNot Nothing AndAlso Not Object.Equals(tblReportTechnique.ReportTechnique, value) Then
                        tblReportTechnique = Nothing
                    End If
                End If
                _reportTechnique = value
                OnPropertyChanged("ReportTechnique")
            End If
        End Set
    End Property
    Private _reportTechnique As Guid

    <DataMember()> _
    Public Property ReportLevel() As Guid
        Get
            Return _reportLevel
        End Get
        Set
            If Not Object.Equals(_reportLevel, value) Then
                ' Same pattern for ReportLevel and the tblReportLevel reference.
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

    #End Region
    #Region "Navigation Properties"

    ''' <summary>
    ''' A reference comparison decides whether to run the fixup. The field is updated first because
    ''' FixuptblReportLevel reads the new parent through the property and receives the old parent
    ''' only as its argument.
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

    ''' <summary>
    ''' Same flow for the technique parent, using FixuptblReportTechnique.
    ''' </summary>
    <DataMember()> _
    Public Property tblReportTechnique() As tblReportTechnique
        Get
            Return _tblReportTechnique
        End Get
        Set
            If Not Object.ReferenceEquals(_tblReportTechnique, value) Then
                Dim previousValue = _tblReportTechnique
                _tblReportTechnique = value
                FixuptblReportTechnique(previousValue)
                OnNavigationPropertyChanged("tblReportTechnique")
            End If
        End Set
    End Property
    Private _tblReportTechnique As tblReportTechnique

    #End Region
    #Region "ChangeTracking"

    #Region "Private"

    ''' <summary>
    ''' Any state other than Added or Deleted becomes Modified on an edit, so those two states
    ''' survive later edits.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As [String])
        If (ChangeTracker.State <> ObjectState.Added _
                AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes leave the state alone; only the key the fixup copies can mark the object
    ''' Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #End Region

    ''' <summary>
    ''' Creates the tracker lazily with HandleObjectStateChanging attached. On replacement, the
    ''' handler is detached from the old tracker and attached to the new one, so only the current
    ''' tracker can trigger the cleanup on delete.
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
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Moving to Deleted clears both parent references through their setters, so the fixups take
    ''' this row out of both parents' collections while the Guid keys stay as they were.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    #End Region
    #Region "Deserialization Methods"

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks.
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
    ''' Every deserialized copy, including a Clone result, ends with tracking enabled, so its key
    ''' can then only change while it is Added.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    #End Region
    #Region "Clone Method"

    Public Sub New()
        ReportTechniqueLevel = Guid.NewGuid()
        Me.ReportTechnique = New Guid()
        Me.ReportLevel = New Guid()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _reportTechniqueLevel
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Report Technique Level"
    End Function

    ''' <summary>
    ''' These two names are the foreign keys that GetParentEntityType resolves.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim Response As New List(Of String)
        Response.Add("ReportTechnique")
        Response.Add("ReportLevel")
        Return Response
    End Function

    ''' <summary>
    ''' Lower-cases the name, so any capitalisation matches; unknown names give Nothing, and Nothing
    ''' itself throws from ToLower.
    ''' </summary>
    Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Select ForeignKeyPropertyName.ToLower
            Case "reportlevel"
                Return GetType(tblReportLevel)
            Case "reporttechnique"
                Return GetType(tblReportTechnique)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Goes through the setters so each fixup runs; references already Nothing are skipped.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblReportLevel = Nothing
        Me.tblReportTechnique = Nothing
    End Sub

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblReportTechniqueLevels"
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
    ''' Round-trips this object through DataContractSerializer in memory; rewinding to 0 lets
    ''' ReadObject read what WriteObject just wrote, and parents held in data-member navigation
    ''' properties are copied as well.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim dcSerializer As New DataContractSerializer(GetType(tblReportTechniqueLevel))
        Using msPurchase As New MemoryStream()
            dcSerializer.WriteObject(msPurchase, Me)
            msPurchase.Position = 0
            Clone = CType(dcSerializer.ReadObject(msPurchase), tblReportTechniqueLevel)
        End Using
    End Function

    #End Region

    #Region "Fixup Methods"

    ''' <summary>
    ''' Skipped while deserializing; otherwise it moves this row from the previous report level's
    ''' collection to the new one. It then updates the foreign key and original values.
    ''' </summary>
    Private Sub FixuptblReportLevel(ByVal previousValue As tblReportLevel)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        ' Contains guards keep removal and insertion repeatable, so no duplicate appears if the
        ' collection was already updated.
        If previousValue IsNot Nothing AndAlso previousValue.tblReportTechniqueLevels.Contains(Me) Then
            previousValue.tblReportTechniqueLevels.Remove(Me)
        End If

        If Me.tblReportLevel IsNot Nothing Then
            If Not Me.tblReportLevel.tblReportTechniqueLevels.Contains(Me) Then
                Me.tblReportLevel.tblReportTechniqueLevels.Add(Me)
            End If

            ' Passes through the ReportLevel setter; since the reference already has that key, it
            ' is not cleared, and an unchanged key raises nothing.
            Me.ReportLevel = Me.tblReportLevel.ReportLevel
        End If

        ' Setting the reference back to the parent already recorded as original removes the entry;
        ' otherwise previousValue is recorded. For example, going from A to B records A, and
        ' returning to A drops it. A newly attached parent whose tracking is off is then started.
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

    ''' <summary>
    ''' Same steps as FixuptblReportLevel, applied to the technique's tblReportTechniqueLevels
    ''' collection.
    ''' </summary>
    Private Sub FixuptblReportTechnique(ByVal previousValue As tblReportTechnique)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If previousValue IsNot Nothing AndAlso previousValue.tblReportTechniqueLevels.Contains(Me) Then
            previousValue.tblReportTechniqueLevels.Remove(Me)
        End If

        If Me.tblReportTechnique IsNot Nothing Then
            If Not Me.tblReportTechnique.tblReportTechniqueLevels.Contains(Me) Then
                Me.tblReportTechnique.tblReportTechniqueLevels.Add(Me)
            End If

            ' Copies the technique's key back through the ReportTechnique setter, which keeps this
            ' reference because the keys now match.
            Me.ReportTechnique = Me.tblReportTechnique.ReportTechnique
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblReportTechnique") _
                        AndAlso Me.ChangeTracker.OriginalValues("tblReportTechnique") Is Me.tblReportTechnique Then
                Me.ChangeTracker.OriginalValues.Remove("tblReportTechnique")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblReportTechnique", previousValue)
            End If
            If Me.tblReportTechnique IsNot Nothing AndAlso Not Me.tblReportTechnique.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblReportTechnique.StartTracking()
            End If
        End If
    End Sub

    #End Region

End Class

End Namespace
