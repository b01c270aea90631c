' Holds one row of a remission scale: a period number and remission value linked by the Remission
' foreign key to a parent tblRemission, with its edits reported to an ObjectChangeTracker. Scalar
' setters pass the old value to the tracker and then call OnPropertyChanged, which marks the
' entity Modified unless it is Added or Deleted. The RemissionScale key may only change while the
' row is untracked or Added. The Remission key and the tblRemission reference are kept in step in
' both directions: a key that does not match drops the reference, and assigning a reference copies
' its key and adds this row to the parent's tblRemissionScales. The serializer callbacks set
' IsDeserializing, which suppresses that fixup while a graph is read, and tracking is switched on
' once reading ends.
Option Strict Off
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblRemission))>
    Public Class tblRemissionScale
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged


        ''' <summary>
        ''' The tracking interface identifies the row by the RemissionScale key, not by the
        ''' Remission foreign key.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _remissionScale
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Remission Scale"
        End Function

        ''' <summary>
        ''' Builds a fresh list on each call that names the editable columns; the RemissionScale key
        ''' and the tblRemission reference are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim lstProperties As New List(Of String)

            With lstProperties
                .Add("Remission")
                .Add("PeriodNo")
                .Add("RemissionValue")
            End With
            Return lstProperties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The name is lower-cased first, so matching is case-insensitive. A null name throws
            ' NullReferenceException, and any name other than Remission yields Nothing.
            Select Case ForeignKeyPropertyName.ToLower
                Case "remission"
                    Return GetType(tblRemission)
            End Select
            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblRemissionScales"
        End Function

        ''' <summary>
        ''' This row owns no child collections, so the empty Select never matches and every entity
        ''' is refused with False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
            End Select

            Return False
        End Function


        ''' <summary>
        ''' As with AddEntityToCollection, nothing matches, so False is returned for any entity.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityName As Type = Entity.GetType
            Select Case EntityName
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing the object to memory with DataContractSerializer and
        ''' reading it back. Because tblRemission and ChangeTracker are data members, the copy also
        ''' carries the referenced parent and the tracker's contents, and OnDeserializedMethod turns
        ''' tracking on in the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblRemissionScale))
            Using ms As New MemoryStream()
                ser.WriteObject(ms, Me)
                ' Rewinds the stream so ReadObject starts at the bytes just written; without this
                ' the read would begin at the end of the stream.
                ms.Position = 0
                Return CType(ser.ReadObject(ms), tblRemissionScale)
            End Using
        End Function


        Private _remission As Guid
        <DataMember()>
        Public Property Remission() As Guid
            Get
                Return _remission
            End Get
            Set(value As Guid)
                ' Object.Equals boxes both Guids and compares their values, so assigning the same
                ' key is a no-op and nothing is logged.
                If Not Object.Equals(_remission, value) Then
                    ' The old value is logged before anything else changes, so any drop of
                    ' tblRemission below is recorded after this entry.
                    ChangeTracker.RecordOriginalValue("Remission", _remission)
                    If Not IsDeserializing Then
                        ' If the loaded parent has a different key, the reference is cleared so
                        ' the two cannot disagree. For example, with parent key G1, a new value G2
                        ' sets tblRemission to Nothing, which also pulls this row out of that
                        ' parent's tblRemissionScales. When FixuptblRemission sets the key from
                        ' the parent, the values match and the reference stays. This step is
                        ' skipped during deserialization, when the parent may not yet be attached.
                        If Me.tblRemission IsNot Nothing AndAlso Not Object.Equals(Me.tblRemission.Remission, value) Then
                            Me.tblRemission = Nothing
                        End If
                    End If
                    _remission = value
                    OnPropertyChanged("Remission")
                End If
            End Set
        End Property

        Private _periodNo As Integer
        <DataMember()>
        Public Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(value As Integer)
                If Not Object.Equals(_periodNo, value) Then
                    ChangeTracker.RecordOriginalValue("PeriodNo", _periodNo)
                    _periodNo = value
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property

        Private _remissionValue As Double
        <DataMember()>
        Public Property RemissionValue() As Double
            Get
                Return _remissionValue
            End Get
            Set(value As Double)
                ' Object.Equals on Double treats two NaN values as equal, so setting NaN over NaN
                ' is ignored like any other equal value.
                If Not Object.Equals(_remissionValue, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionValue", _remissionValue)
                    _remissionValue = value
                    OnPropertyChanged("RemissionValue")
                End If
            End Set
        End Property

        Private _remissionScale As Guid
        <DataMember()>
        Public Property RemissionScale() As Guid
            Get
                Return _remissionScale
            End Get
            Set(value As Guid)
                If Not Object.Equals(_remissionScale, value) Then
                    ' The key can be edited only while tracking is off or while the entity is
                    ' still Added. A tracked row in any other state throws and keeps its key.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'RemissionScale' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _remissionScale = value
                    OnPropertyChanged("RemissionScale")
                End If
            End Set
        End Property

        Private _tblRemission As tblRemission
        <DataMember()>
        Public Property tblRemission() As tblRemission
            Get
                Return _tblRemission
            End Get
            Set(value As tblRemission)
                ' Compares by reference, so re-assigning the same instance does nothing and
                ' neither the fixup nor the event runs.
                If tblRemission IsNot value Then
                    ' The previous parent is captured before the field is overwritten, because
                    ' FixuptblRemission needs it to detach this row from the old collection.
                    Dim previousValue As tblRemission = _tblRemission
                    _tblRemission = value
                    FixuptblRemission(previousValue)
                    ' A navigation change raises PropertyChanged without touching the entity
                    ' state; it is the key change made by the fixup that marks the row Modified.
                    OnNavigationPropertyChanged("tblRemission")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Moves the entity to Modified from any state other than Added or Deleted, so an Added row
        ''' stays Added, and then notifies listeners.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily on first access and this entity subscribes to its
                ' state changes, so the getter never returns Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Replacing the tracker moves the ObjectStateChanging subscription from the old
                ' instance to the new one. If the new value is Nothing, no subscription remains
                ' and the next Get builds a fresh tracker.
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
            ' When the entity is about to become Deleted, the parent reference is dropped; through
            ' FixuptblRemission this also removes the row from the parent's collection.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub


        ''' <summary>
        ''' Has the ObjectStateChanging handler signature, so it can be attached to another entity's
        ''' tracker; when that entity moves to Deleted, this row is marked deleted too.
        ''' </summary>
        Friend Sub HandleCascadeDelete(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.MarkAsDeleted()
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


        ''' <summary>
        ''' Runs before any data member is read, so the setters skip fixup while the graph is still
        ''' incomplete.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Ends the suppression and enables tracking, so a freshly read or cloned object starts
            ' out tracked and its key becomes read-only unless the row is Added.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub


        Protected Overridable Sub ClearNavigationProperties()
            Me.tblRemission = Nothing
        End Sub


        Private Sub FixuptblRemission(previousValue As tblRemission)
            ' During deserialization nothing is linked or recorded here; the stored data is taken
            ' as it stands.
            If Me.IsDeserializing Then
                Return
            End If

            If (previousValue IsNot Nothing) Then
                ' The Contains guard keeps the removal from running when the row is not in the old
                ' parent's list.
                If (previousValue.tblRemissionScales.Contains(Me)) Then
                    previousValue.tblRemissionScales.Remove(Me)
                End If
            End If

            If Me.tblRemission IsNot Nothing Then
                ' The Contains guard keeps the row from appearing twice in the parent's
                ' collection, whichever side the link was made from.
                If Not Me.tblRemission.tblRemissionScales.Contains(Me) Then
                    Me.tblRemission.tblRemissionScales.Add(Me)
                End If
                ' Copies the parent's key into the foreign key. Because the key now matches
                ' tblRemission, the Remission setter keeps the reference and only logs and marks
                ' the change.
                Me.Remission = Me.tblRemission.Remission

            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' If the logged original is the same parent that was just assigned, the link is
                ' back at its starting point and the entry is removed; otherwise the parent being
                ' replaced is logged. For example, changing A to B logs A, and changing B back to
                ' A finds A and drops the entry.
                If (ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso ChangeTracker.OriginalValues("tblRemission") Is Me.tblRemission) Then
                    ChangeTracker.OriginalValues.Remove("tblRemission")

                Else
                    ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
                End If
                ' A newly attached parent that is not yet tracked has tracking started, so edits
                ' made through it are recorded as well.
                If (Me.tblRemission IsNot Nothing AndAlso Not Me.tblRemission.ChangeTracker.ChangeTrackingEnabled) Then
                    Me.tblRemission.StartTracking()
                End If
            End If
        End Sub
    End Class

End Namespace
