' Models one register key record (description, single-character code, present/chargeable flags,
' colour, archive flag) as a self-tracking entity that other layers bind to, clone and persist.
' Every scalar setter compares the value, passes the old value to the shared ObjectChangeTracker,
' then raises PropertyChanged, which also moves the tracker state to Modified unless it is Added
' or Deleted. Its two child collections are created lazily and watched through CollectionChanged,
' so adding or removing a diary pupil or attendance row sets or clears that row's tblRegisterKey
' back-reference and, while tracking is on, records the change. Serialization hooks suspend that
' fixup while loading and switch tracking on once an instance is deserialized.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models
''' <summary>
''' IsReference keeps one copy of each object in a serialized graph, so children pointing back
''' through tblRegisterKey do not loop, and the KnownType entries let those child types appear in
''' the graph.
''' </summary>
<Serializable(), DataContract(IsReference:=True), KnownType(GetType(tblDiaryPupil)), KnownType(GetType(tblPupilAttendance))> _
Public Class tblRegisterKey
    Inherits Object
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    #Region "Primitive Properties"

    ''' <summary>
    ''' Backing fields are written only through the public setters, except EntityKey, which reads
    ''' _registerKey directly. Archive and ColourHex are not set in the constructor, so they start
    ''' as False and Nothing.
    ''' </summary>
    Private _registerKey As Guid
    Private _registerKeyDsc As   String 
    Private _registerKeyChar As   String 
    Private _present As   Boolean 
    Private _chargeable As   Boolean 
    Private _colour As   String 
    Private _archive As   Boolean 
    Private _colourHex As   String 

    ''' <summary>
    ''' Each assignment here goes through its property setter, so the key is accepted only if the
    ''' tracker is off or in the Added state, and each differing value is recorded and raised as a
    ''' change.
    ''' </summary>
    Public Sub New()
        RegisterKey = System.Guid.NewGuid()
        RegisterKeyDsc = ""
        RegisterKeyChar = ""
        Present = True
        Chargeable = True
        Colour = ""
    End Sub

    ''' <summary>
    ''' IRecordCard members map onto this entity's own columns, so generic card code can show and
    ''' identify any record without knowing its type.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return RegisterKeyDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As Guid Implements IRecordCard.RecordCardID
        Get
            Return RegisterKey
        End Get
    End Property

    ''' <summary>
    ''' Must match the RegisterKey property name exactly, since callers use it as a column name.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "RegisterKey"
        End Get
    End Property

    ''' <summary>
    ''' Routed through the Archive property so the archive change is recorded by the tracker and
    ''' raises PropertyChanged.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Deletion is delegated to MarkAsDeleted on the entity, and any change of state to Deleted
    ''' empties both child collections through HandleObjectStateChanging.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    ''' <summary>
    ''' Same value as RegisterKey, read from the field so no getter logic runs.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _registerKey
    End Function

    ''' <summary>
    ''' Returns the record key for the Entity
    ''' </summary>
    ''' <remarks>Allows the Entity to be identified in a collection to avoid duplicate entries</remarks>
    ''' <returns>String</returns>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        ' A constant, identical for every instance, so it names the entity type rather than a
        ' single row.
        Return "Register Key"
    End Function

    ''' <summary>
    ''' Specifies the properties used for Card/Grid Display Binding
    ''' </summary>
    ''' <returns>List of Key/Display Pairs</returns>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        ' A new list is built on each call, in this order. The key column is left out, so grids
        ' show only the editable fields.
        Dim GridProperties As New List(Of String)

        GridProperties.Add("RegisterKeyDsc")
        GridProperties.Add("RegisterKeyChar")
        GridProperties.Add("Present")
        GridProperties.Add("Chargeable")
        GridProperties.Add("Colour")
        GridProperties.Add("Archive")
        GridProperties.Add("ColourHex")
        Return GridProperties
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' No cases exist, so the result is always Nothing whatever the name is. A Nothing argument
        ' would fail on ToLower before that.
        Dim NavigationPropertyName As String = ForeignKeyPropertyName.ToLower()
        Select Case NavigationPropertyName
        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        ' Matching is on the exact runtime type, so a subclass of either child type falls through
        ' and returns False. A Nothing Entity throws here.
        Dim EntityType As Type = Entity.GetType

        Select Case EntityType
            Case GetType(tblDiaryPupil)
                ' Adding through the collection fires FixuptblDiaryPupils, which sets the
                ' back-reference and records the addition when tracking is on.
                Me.tblDiaryPupils.Add(CType(Entity, tblDiaryPupil))
                Return True
            Case GetType(tblPupilAttendance)
                Me.tblPupilAttendances.Add(CType(Entity, tblPupilAttendance))
                Return True
        End Select

        Return False

    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        ' Mirrors AddEntityToCollection. True means the type matched, even if the item was not in
        ' the collection and nothing was removed.
        Dim EntityType As Type = Entity.GetType

        Select Case EntityType
            Case GetType(tblDiaryPupil)
                Me.tblDiaryPupils.Remove(CType(Entity, tblDiaryPupil))
                Return True
            Case GetType(tblPupilAttendance)
                Me.tblPupilAttendances.Remove(CType(Entity, tblPupilAttendance))
                Return True
        End Select

        Return False

    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' Deep copy by a DataContract round trip: every DataMember, including both child
        ' collections, is serialized and read back as new objects.
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblRegisterKey))
        Using stream As New System.IO.MemoryStream
            serializer.WriteObject(stream, Me)
            ' The stream must be rewound after writing, or ReadObject would start at the end and
            ' find no data.
            stream.Position = 0
            ' The copy passes through OnDeserializedMethod, so it comes back with change tracking
            ' enabled.
            Return CType(serializer.ReadObject(stream), tblRegisterKey)
        End Using
    End Function

    <DataMember()> _
    Public Property RegisterKey As Guid
        Get
            Return _registerKey
        End Get
        Set(value As Guid)
            ' The key is part of the entity's identity, so unlike the other setters it records no
            ' original value. It may change only while the tracker is off or the object is newly
            ' Added.
            If Not Object.Equals(_registerKey, value) Then
                If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'RegisterKey' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _registerKey = value
                OnPropertyChanged("RegisterKey")
            End If
        End Set
    End Property

    <DataMember()> _
    Public Property RegisterKeyDsc As   String 
        Get
            Return _registerKeyDsc
        End Get
        Set(value As   String )
            ' Example: setting "Absent" when the value is already "Absent" skips the block, so
            ' nothing is recorded, no event fires and the state stays as it was.
            If Not Object.Equals(_registerKeyDsc, value) Then
                ChangeTracker.RecordOriginalValue("RegisterKeyDsc", _registerKeyDsc)
                _registerKeyDsc = value
                OnPropertyChanged("RegisterKeyDsc")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property RegisterKeyChar As   String 
        Get
            Return _registerKeyChar
        End Get
        Set(value As   String )
            If Not Object.Equals(_registerKeyChar, value) Then
                ChangeTracker.RecordOriginalValue("RegisterKeyChar", _registerKeyChar)
                _registerKeyChar = value
                OnPropertyChanged("RegisterKeyChar")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Present As   Boolean 
        Get
            Return _present
        End Get
        Set(value As   Boolean )
            ' Object.Equals on two boxed Booleans compares their values, so re-setting the same
            ' flag is a no-op.
            If Not Object.Equals(_present, value) Then
                ChangeTracker.RecordOriginalValue("Present", _present)
                _present = value
                OnPropertyChanged("Present")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Chargeable As   Boolean 
        Get
            Return _chargeable
        End Get
        Set(value As   Boolean )
            If Not Object.Equals(_chargeable, value) Then
                ChangeTracker.RecordOriginalValue("Chargeable", _chargeable)
                _chargeable = value
                OnPropertyChanged("Chargeable")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Colour As   String 
        Get
            Return _colour
        End Get
        Set(value As   String )
            If Not Object.Equals(_colour, value) Then
                ChangeTracker.RecordOriginalValue("Colour", _colour)
                _colour = value
                OnPropertyChanged("Colour")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property Archive As   Boolean 
        Get
            Return _archive
        End Get
        Set(value As   Boolean )
            ' Archive is also reached through SetArchive, so both paths record and notify in the
            ' same way.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property

    <DataMember()>
    Public Property ColourHex As   String 
        Get
            Return _colourHex
        End Get
        Set(value As   String )
            If Not Object.Equals(_colourHex, value) Then
                ChangeTracker.RecordOriginalValue("ColourHex", _colourHex)
                _colourHex = value
                OnPropertyChanged("ColourHex")
            End If
        End Set
    End Property

    #End Region

    #Region "Navigation Properties"

    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
    <DataMember()>
    Public Property tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)
        Get
            ' Created on first read with the fixup handler attached once, so callers never see
            ' Nothing and children added later are always fixed up.
            If _tblDiaryPupils Is Nothing Then
                _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)
                AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
            End If
            Return _tblDiaryPupils
        End Get
        Set(value As TrackableCollection(Of tblDiaryPupil))
            ' Replacing the whole collection is refused while tracking is on, because items in the
            ' new collection would bypass the recorded additions and removals.
            If Not Object.ReferenceEquals(_tblDiaryPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves from the old collection to the new one, so edits to a
                ' discarded collection no longer touch this entity.
                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                ' Reported without changing the tracker state, since swapping collections is not a
                ' scalar edit.
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property


    Private _tblPupilAttendances As TrackableCollection(Of tblPupilAttendance)
    <DataMember()>
    Public Property tblPupilAttendances As TrackableCollection(Of tblPupilAttendance)
        Get
            ' Same lazy-creation and handler pattern as tblDiaryPupils, wired to
            ' FixuptblPupilAttendances.
            If _tblPupilAttendances Is Nothing Then
                _tblPupilAttendances = New TrackableCollection(Of tblPupilAttendance)
                AddHandler _tblPupilAttendances.CollectionChanged, AddressOf FixuptblPupilAttendances
            End If
            Return _tblPupilAttendances
        End Get
        Set(value As TrackableCollection(Of tblPupilAttendance))
            If Not Object.ReferenceEquals(_tblPupilAttendances, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblPupilAttendances IsNot Nothing Then
                    RemoveHandler _tblPupilAttendances.CollectionChanged, AddressOf FixuptblPupilAttendances
                End If
                _tblPupilAttendances = value
                If _tblPupilAttendances IsNot Nothing Then
                    AddHandler _tblPupilAttendances.CollectionChanged, AddressOf FixuptblPupilAttendances
                End If
                OnNavigationPropertyChanged("tblPupilAttendances")
            End If
        End Set
    End Property

    #End Region

    #Region "ChangeTracking"

    #Region "INotifyPropertyChanged Members"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Example: an Unchanged entity becomes Modified on its first edit. An Added one stays
        ' Added so it is still inserted, and a Deleted one stays Deleted.
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify listeners. The tracker state is left as it is.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private but bound to INotifyPropertyChanged, so listeners subscribe through the
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    #End Region

    #Region "IObjectWithChangeTracker Members"

    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' Created on demand so every setter can call ChangeTracker safely, with the
            ' state-change handler attached exactly once.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Swapping trackers moves the handler, so only the current tracker's move to Deleted
            ' clears the child collections.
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

    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        ' Entering Deleted empties both child collections, so a deleted register key does not keep
        ' child rows attached.
        If (e.NewState = ObjectState.Deleted) Then
            ClearNavigationProperties()
        End If
    End Sub

    #End Region

    #Region "Private"

    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Set before any member is read back, so the fixup handlers ignore collection changes made by
    ''' the serializer.
    ''' </summary>
    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ' Every deserialized instance, including each Clone, starts tracking from the values just
        ' loaded.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Overridable so a derived entity can clear its own extra navigation properties as well.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblDiaryPupils.Clear()
        tblPupilAttendances.Clear()
    End Sub

    #End Region

    #Region "Association Fixup"

    Private Sub FixuptblDiaryPupils(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' While loading, the serializer fills the collection and the back-references itself, so
        ' recording these as new additions would be wrong.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.NewItems
                ' Keeps both sides consistent: adding a diary pupil here makes this register key
                ' its parent.
                item.tblRegisterKey = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A child joining a tracked parent starts its own tracking first, so its later
                    ' edits are recorded too.
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblDiaryPupil In e.OldItems
                ' The back-reference is cleared only if it still points here, so an item already
                ' moved to another register key keeps its new parent.
                If ReferenceEquals(item.tblRegisterKey, Me) Then
                    item.tblRegisterKey = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If

    End Sub

    Private Sub FixuptblPupilAttendances(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Same fixup as FixuptblDiaryPupils, applied to attendance rows under the
        ' tblPupilAttendances property name.
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblPupilAttendance In e.NewItems
                item.tblRegisterKey = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilAttendances", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblPupilAttendance In e.OldItems
                ' The same ownership check applies: only a back-reference that still points to
                ' this register key is cleared.
                If ReferenceEquals(item.tblRegisterKey, Me) Then
                    item.tblRegisterKey = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilAttendances", item)
                End If
            Next
        End If

    End Sub

    #End Region

    #End Region

End Class
End Namespace
