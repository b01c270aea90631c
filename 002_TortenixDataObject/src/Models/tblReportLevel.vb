' A change-tracked report level record holding a description, position, archive flag, numeric
' value and colour name and hex, exposed through IRecordCard and IObjectWithChangeTracker. Each
' scalar setter skips equal values, gives the old value to the ObjectChangeTracker, assigns, then
' calls OnPropertyChanged, which moves the tracker to Modified unless it is Added or Deleted. Two
' child collections are created on first use and wired to fixup handlers that keep each child's
' tblReportLevel back-reference in step and log additions and removals while tracking is on.
' Deserialization turns the fixups off through IsDeserializing and then enables tracking, and a
' change to the Deleted state empties both collections.
Imports System.ComponentModel
Imports System.Collections.Specialized

Namespace Models

    <Serializable(), _
    System.Runtime.Serialization.DataContractAttribute(IsReference:=True), _
    System.Runtime.Serialization.KnownType(GetType(tblReportPupilProvisionLevel)), _
    System.Runtime.Serialization.KnownType(GetType(tblReportTechniqueLevel))> _
    Public Class tblReportLevel
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Every assignment here goes through its property setter, so each one is compared with the
        ''' field's default first. For example, Position = 0 and Archive = False equal the defaults
        ''' and record nothing, while LevelDsc = "" differs from Nothing, so Nothing is logged as
        ''' the original value and PropertyChanged is raised. The new Guid key goes through the key
        ''' setter, which throws only if tracking is already enabled and the state is not Added.
        ''' </summary>
        Public Sub New()
            ReportLevel = System.Guid.NewGuid()
            LevelDsc = ""
            Position = 0
            Colour = "Red"
            ColourHex = "#FF00"
            Archive = False
        End Sub

        ''' <summary>
        ''' The record-card view maps onto this entity's own fields: the description is LevelDsc,
        ''' the ID is the ReportLevel Guid, and the ID column name is the literal key property name.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.LevelDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.ReportLevel
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "ReportLevel"
            End Get
        End Property

        ''' <summary>
        ''' Uses the Archive property rather than the field, so the old value is logged and the
        ''' state can become Modified.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

        ''' <summary>
        ''' Deletion is handed to MarkAllAsDeleted, and if the tracker moves to Deleted,
        ''' HandleObjectStateChanging clears both child collections.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAllAsDeleted()
        End Sub

        ''' <summary>
        ''' Reads the backing field directly, so it returns the same Guid as ReportLevel with no
        ''' side effects.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return _reportLevel
        End Function

        ''' <summary>
        ''' Returns one fixed literal for every instance, so it names the kind of record, not an
        ''' individual record.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Report Level"
        End Function

        ''' <summary>
        ''' These names must match the strings passed to RecordOriginalValue and OnPropertyChanged
        ''' exactly. The key ReportLevel and the two collections are left out, so only the editable
        ''' scalar columns are listed.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim PropertyList As New List(Of String)

            PropertyList.Add("LevelDsc")
            PropertyList.Add("Position")
            PropertyList.Add("Archive")
            PropertyList.Add("NumericValue")
            PropertyList.Add("Colour")
            PropertyList.Add("ColourHex")

            Return PropertyList
        End Function

        ''' <summary>
        ''' No relationship cases are listed, so the method returns Nothing for every foreign key
        ''' name.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropertyName As String = ForeignKeyPropertyName.ToLower
            Select Case True
                'No relationships defined
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Dispatch compares exact runtime types, so a subclass of either child type falls to Case
        ''' Else and returns False. A matching Add raises CollectionChanged, and the fixup handler
        ''' then points the child's tblReportLevel at this instance.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Select Case Entity.GetType
                Case GetType(tblReportPupilProvisionLevel) : Me.tblReportPupilProvisionLevels.Add(DirectCast(Entity, tblReportPupilProvisionLevel))
                Case GetType(tblReportTechniqueLevel) : Me.tblReportTechniqueLevels.Add(DirectCast(Entity, tblReportTechniqueLevel))
                Case Else : Return False
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Returns True whenever the type matches, even if the entity was not in the collection,
        ''' because the result of Remove is ignored.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case GetType(tblReportPupilProvisionLevel) : Me.tblReportPupilProvisionLevels.Remove(DirectCast(Entity, tblReportPupilProvisionLevel))
                Case GetType(tblReportTechniqueLevel) : Me.tblReportTechniqueLevels.Remove(DirectCast(Entity, tblReportTechniqueLevel))
                Case Else : Return False
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Creates a duplicate of the current entity.
        ''' </summary>
        ''' <returns>IObjectWithChangeTracker based duplicate of the entity</returns>
        ''' <example>
        ''' <code>
        '''     Dim newEntity As [Entity Name] = currentEntity.Clone
        ''' </code>
        ''' </example>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Makes a deep copy by round-tripping through a DataContractSerializer.
            ' IsReference:=True keeps shared references and cycles, such as child back-references,
            ' intact within the copy. The child collections and ChangeTracker are DataMembers, so
            ' they are written along with the scalars.
            Dim P As New Runtime.Serialization.DataContractSerializer(GetType(tblReportLevel))
            Using Buffer As New System.IO.MemoryStream()
                P.WriteObject(Buffer, Me)
                ' Rewinds the stream before reading. Without this, ReadObject would start at the
                ' end of what was just written.
                Buffer.Position = 0
                ' Reading back runs OnDeserializingMethod and OnDeserializedMethod on the copy, so
                ' the clone comes back with change tracking enabled.
                Return DirectCast(P.ReadObject(Buffer), tblReportLevel)
            End Using
        End Function

        Private _reportLevel As System.Guid
        <Runtime.Serialization.DataMember()> _
        Public Property ReportLevel() As System.Guid
            Get
                Return _reportLevel
            End Get
            Set(value As System.Guid)
                'Should the property value change
                If Not Object.Equals(_reportLevel, value) Then
                    ' A key change is allowed only while tracking is off or the entity is still
                    ' Added. Changing the key of an entity that already exists and is being
                    ' tracked would break how the tracker identifies it.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ReportLevel' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _reportLevel = value
                    OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property

        Private _levelDsc As String
        <Runtime.Serialization.DataMember()> _
        Public Property LevelDsc() As String
            Get
                Return _levelDsc
            End Get
            Set(value As String)
                'Should the property value change
                If Not Object.Equals(_levelDsc, value) Then
                    ' The old value must be logged before the field is overwritten, or the tracker
                    ' would receive the new value as the original.
                    ChangeTracker.RecordOriginalValue("LevelDsc", _levelDsc)
                    _levelDsc = value
                    OnPropertyChanged("LevelDsc")
                End If
            End Set
        End Property

        Private _position As Short
        <Runtime.Serialization.DataMember()> _
        Public Property Position() As Short
            Get
                Return _position
            End Get
            Set(value As Short)
                'Should the property value change
                If Not Object.Equals(_position, value) Then
                    ' Object.Equals boxes both Short values and compares them by value, so setting
                    ' the same number again does nothing.
                    ChangeTracker.RecordOriginalValue("Position", _position)
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property

        Private _archive As Boolean
        <Runtime.Serialization.DataMember()> _
        Public Property Archive() As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                'Should the property value change
                If Not Object.Equals(_archive, value) Then
                    ' Same pattern as above: log the original value, assign, then raise the event,
                    ' which may mark the entity Modified.
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property

        Private _numericValue As Integer
        <Runtime.Serialization.DataMember()> _
        Public Property NumericValue() As Integer
            Get
                Return _numericValue
            End Get
            Set(value As Integer)
                'Should the property value change
                If Not Object.Equals(_numericValue, value) Then
                    ChangeTracker.RecordOriginalValue("NumericValue", _numericValue)
                    _numericValue = value
                    OnPropertyChanged("NumericValue")
                End If
            End Set
        End Property

        Private _colour As String
        <Runtime.Serialization.DataMember()> _
        Public Property Colour() As String
            Get
                Return _colour
            End Get
            Set(value As String)
                'Should the property value change
                If Not Object.Equals(_colour, value) Then
                    ChangeTracker.RecordOriginalValue("Colour", _colour)
                    _colour = value
                    OnPropertyChanged("Colour")
                End If
            End Set
        End Property

        Private _colourHex As String
        <Runtime.Serialization.DataMember()> _
        Public Property ColourHex() As String
            Get
                Return _colourHex
            End Get
            Set(value As String)
                'Should the property value change
                If Not Object.Equals(_colourHex, value) Then
                    ChangeTracker.RecordOriginalValue("ColourHex", _colourHex)
                    _colourHex = value
                    OnPropertyChanged("ColourHex")
                End If
            End Set
        End Property

        Private _tblReportPupilProvisionLevels As TrackableCollection(Of tblReportPupilProvisionLevel)
        <Runtime.Serialization.DataMember()> _
        Public Property tblReportPupilProvisionLevels() As TrackableCollection(Of tblReportPupilProvisionLevel)
            Get
                ' Lazy creation means the getter never returns Nothing. The handler is attached at
                ' the same moment, so items added to a collection created here are always fixed
                ' up.
                If _tblReportPupilProvisionLevels Is Nothing Then
                    _tblReportPupilProvisionLevels = New TrackableCollection(Of tblReportPupilProvisionLevel)()
                    AddHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
                End If
                Return _tblReportPupilProvisionLevels
            End Get
            Set(value As TrackableCollection(Of tblReportPupilProvisionLevel))
                ' Replacing the collection is allowed only while tracking is off. The old
                ' collection is unhooked first, so only the current collection drives the fixups.
                ' OnNavigationPropertyChanged is used so that swapping the collection does not
                ' change the tracker state.
                If Not Object.ReferenceEquals(_tblReportPupilProvisionLevels, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblReportPupilProvisionLevels IsNot Nothing Then
                        RemoveHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
                    End If
                    _tblReportPupilProvisionLevels = value
                    If _tblReportPupilProvisionLevels IsNot Nothing Then
                        AddHandler _tblReportPupilProvisionLevels.CollectionChanged, AddressOf FixuptblReportPupilProvisionLevels
                    End If
                    OnNavigationPropertyChanged("tblReportPupilProvisionLevels")
                End If
            End Set
        End Property

        Private _tblReportTechniqueLevels As TrackableCollection(Of tblReportTechniqueLevel)
        <Runtime.Serialization.DataMember()> _
        Public Property tblReportTechniqueLevels() As TrackableCollection(Of tblReportTechniqueLevel)
            Get
                ' Same lazy creation and handler wiring as the pupil provision collection.
                If _tblReportTechniqueLevels Is Nothing Then
                    _tblReportTechniqueLevels = New TrackableCollection(Of tblReportTechniqueLevel)()
                    AddHandler _tblReportTechniqueLevels.CollectionChanged, AddressOf FixuptblReportTechniqueLevels
                End If
                Return _tblReportTechniqueLevels
            End Get
            Set(value As TrackableCollection(Of tblReportTechniqueLevel))
                ' Same replacement rules: throw while tracking, unhook the old collection, then
                ' hook the new one.
                If Not Object.ReferenceEquals(_tblReportTechniqueLevels, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblReportTechniqueLevels IsNot Nothing Then
                        RemoveHandler _tblReportTechniqueLevels.CollectionChanged, AddressOf FixuptblReportTechniqueLevels
                    End If
                    _tblReportTechniqueLevels = value
                    If _tblReportTechniqueLevels IsNot Nothing Then
                        AddHandler _tblReportTechniqueLevels.CollectionChanged, AddressOf FixuptblReportTechniqueLevels
                    End If
                    OnNavigationPropertyChanged("tblReportTechniqueLevels")
                End If
            End Set
        End Property

        ''' <summary>
        ''' State rule: Unchanged or Modified becomes Modified, while Added and Deleted are kept.
        ''' For example, editing LevelDsc on an Added entity leaves it Added, and editing a Deleted
        ''' one leaves it Deleted.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Only raises the event and leaves the tracker state alone, so replacing a collection does
        ''' not count as a scalar edit.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


        ''' <summary>
        ''' NonSerialized only excludes the field from runtime binary or SOAP serialization. The
        ''' DataMember on the property below still includes the tracker in data-contract output.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
        <Runtime.Serialization.DataMember()> _
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access, so any setter that touches ChangeTracker, including the
                ' constructor's, produces a tracker already hooked to HandleObjectStateChanging.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' If a tracker was already created lazily, its handler is removed before the
                ' assigned tracker is hooked in. This keeps one instance from being driven by two
                ' trackers.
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
        ''' Reacts only to a change into Deleted. It empties both child collections, which runs the
        ''' fixup handlers for any items the collections report as removed.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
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

        <Runtime.Serialization.OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As Runtime.Serialization.StreamingContext)
            ' Set before members are read, so collection changes made while rebuilding the object
            ' skip the fixup handlers.
            IsDeserializing = True
        End Sub

        <Runtime.Serialization.OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As Runtime.Serialization.StreamingContext)
            ' Clears the flag first, so fixups work again, and then turns tracking on. Every
            ' deserialized instance, including a Clone result, therefore starts out tracked.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Goes through the getters, so a collection that was never accessed is created empty and
        ''' then cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblReportPupilProvisionLevels.Clear()
            tblReportTechniqueLevels.Clear()
        End Sub

        Private Sub FixuptblReportPupilProvisionLevels(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' While deserializing, rebuilding the collection neither rewrites back-references nor
            ' logs additions.
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each newItem As tblReportPupilProvisionLevel In e.NewItems
                    ' Each added child's back-reference is always pointed here. Starting tracking
                    ' on the child and logging the addition happen only while this entity is
                    ' tracked.
                    newItem.tblReportLevel = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not (newItem.ChangeTracker.ChangeTrackingEnabled) Then
                            newItem.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportPupilProvisionLevels", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblReportPupilProvisionLevel In e.OldItems
                    ' The back-reference is cleared only if it still points here. A child already
                    ' moved to another level keeps its new parent.
                    If Object.ReferenceEquals(oldItem.tblReportLevel, Me) Then
                        oldItem.tblReportLevel = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportPupilProvisionLevels", oldItem)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblReportTechniqueLevels(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Same deserialization guard as the pupil provision fixup.
            If IsDeserializing Then
                Return
            End If
            If e.NewItems IsNot Nothing Then
                For Each newItem As tblReportTechniqueLevel In e.NewItems
                    ' Same fixup as above: set the back-reference, start tracking the child if
                    ' needed, and log the addition under this collection's name.
                    newItem.tblReportLevel = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not (newItem.ChangeTracker.ChangeTrackingEnabled) Then
                            newItem.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportTechniqueLevels", newItem)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldItem As tblReportTechniqueLevel In e.OldItems
                    ' Clears the back-reference only if it still points here, and logs the removal
                    ' only while tracking is enabled.
                    If Object.ReferenceEquals(oldItem.tblReportLevel, Me) Then
                        oldItem.tblReportLevel = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportTechniqueLevels", oldItem)
                    End If
                Next
            End If
        End Sub

    End Class

End Namespace
