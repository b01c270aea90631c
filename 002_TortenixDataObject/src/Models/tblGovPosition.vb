' Holds one government-position record as a serializable, self-tracking entity that also serves
' the generic IRecordCard queries. It owns two child collections, tblGovApptPositions and
' tblGovPosCompositions, each with its own fixup handler. That handler sets or clears the child's
' tblGovPosition back-reference and, while tracking is enabled, records the addition or removal
' under the collection's property name. Scalar setters log original values and move the tracker to
' Modified; deserialization suppresses fixup and then enables tracking, and a transition to
' Deleted clears both collections.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    <Serializable>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblGovApptPosition))>
    <KnownType(GetType(tblGovPosComposition))>
    Public Class tblGovPosition
        Implements IRecordCard
        Implements IObjectWithChangeTracker, INotifyPropertyChanged


#Region " Primitive Properties"

        ''' <summary>
        ''' Archive is not assigned here and keeps the Boolean default False. The key and
        ''' description go through their setters, which creates the tracker lazily; the description
        ''' changes from Nothing to "", so Nothing is recorded as its original value and
        ''' PropertyChanged is raised.
        ''' </summary>
        Public Sub New()
            Me.GovPosition = System.Guid.NewGuid
            Me.GovPositionDsc = ""
        End Sub

        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.GovPositionDsc
            End Get
        End Property
        Public ReadOnly Property RecordCardID As System.Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.GovPosition
            End Get
        End Property
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "GovPosition"
            End Get
        End Property
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAsDeleted()
        End Sub

        ''' <summary>
        ''' Returns the same Guid as RecordCardID, read from the field rather than through the
        ''' GovPosition getter.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IRecordCard.EntityKey
            Return Me._govPosition
        End Function
        Public Function GetRecordKey() As String Implements IRecordCard.GetRecordKey
            Return "Gov Position"
        End Function
        ''' <summary>
        ''' A fresh list is built per call, naming only the editable scalar properties; the key
        ''' GovPosition is left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IRecordCard.GetDataboundProperties
            Dim D As New List(Of String)
            D.Add("GovPositionDsc")
            D.Add("Archive")
            Return D
        End Function

        ''' <summary>
        ''' Every foreign-key name ends in Case Else and returns Nothing, since no parent
        ''' relationships are listed; passing Nothing throws at ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IRecordCard.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower
                Case Else
                    Return Nothing
            End Select
        End Function
        Public Function PluralEntityName() As String Implements IRecordCard.PluralEntityName
            Return ""
        End Function
        ''' <summary>
        ''' Routes by exact runtime type to one of the two collections; any other type, including
        ''' subclasses of the two child types, returns False and nothing is added. Each Add is seen
        ''' by that collection's fixup handler, which points the child back at this position.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.AddEntityToCollection
            Select Case Entity.GetType
                Case GetType(tblGovApptPosition)
                    Me.tblGovApptPositions.Add(Entity)
                    Return True
                Case GetType(tblGovPosComposition)
                    Me.tblGovPosCompositions.Add(Entity)
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        ''' <summary>
        ''' The return value reports only that the type was recognised; removing an entity that is
        ''' not in the collection still returns True.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IRecordCard.RemoveEntityFromCollection
            Select Case Entity.GetType
                Case GetType(tblGovApptPosition)
                    Me.tblGovApptPositions.Remove(Entity)
                    Return True
                Case GetType(tblGovPosComposition)
                    Me.tblGovPosCompositions.Remove(Entity)
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        ''' <summary>
        ''' Both child types are declared as KnownType, so a graph holding appointment positions and
        ''' compositions can be written; IsReference:=True lets each child's back-reference resolve
        ''' to the cloned position instead of producing a second copy. The clone's
        ''' OnDeserializedMethod enables its tracking.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IRecordCard.Clone
            Dim serializer = New DataContractSerializer(GetType(tblGovPosition))
            Using ms = New System.IO.MemoryStream()
                serializer.WriteObject(ms, Me)
                ' Without rewinding, ReadObject would begin at the end of the just-written stream.
                ms.Position = 0
                Return DirectCast(serializer.ReadObject(ms), tblGovPosition)
            End Using
        End Function

        <DataMember>
        Public Property GovPosition As Global.System.Guid
            Get
                Return Me._govPosition
            End Get
            Set(value As Global.System.Guid)
                ' The equality check comes first, so re-assigning the current Guid never throws. A
                ' different Guid throws only when tracking is enabled and the state is not Added,
                ' e.g. a record that was just deserialized and not yet marked Added.
                If (Not Object.Equals(Me._govPosition, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso me.ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException($"The property 'GovPosition' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    Me._govPosition = value
                    Me.OnPropertyChanged("GovPosition")
                End If
            End Set
        End Property
        Private _govPosition As Global.System.Guid


        <DataMember>
        Public Property GovPositionDsc As String
            Get
                Return Me._govPositionDsc
            End Get
            Set(value As String)
                If (Not Object.Equals(Me._govPositionDsc, value)) Then
                    ' Called before the field changes so the tracker receives the prior value,
                    ' Nothing on the first assignment from the constructor.
                    Me.ChangeTracker.RecordOriginalValue("GovPositionDsc", Me._govPositionDsc)
                    Me._govPositionDsc = value
                    Me.OnPropertyChanged("GovPositionDsc")
                End If
            End Set
        End Property
        Private _govPositionDsc As String

        <DataMember>
        Public Property Archive() As Boolean
            Get
                Return Me._archive
            End Get
            Set(value As Boolean)
                ' Booleans box into Object.Equals, so False against False compares equal and no
                ' original value or state change is recorded.
                If (Not Object.Equals(Me._archive, value)) Then
                    Me.ChangeTracker.RecordOriginalValue("Archive", Me._archive)
                    Me._archive = value
                    Me.OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region


#Region " Navigation Properties"

        <DataMember>
        Public Property tblGovApptPositions() As TrackableCollection(Of tblGovApptPosition)
            Get
                ' Lazy creation guarantees a non-Nothing collection whose CollectionChanged is
                ' already hooked to FixuptblGovApptPositions, so items added by any caller get
                ' their back-reference.
                If (Me._tblGovApptPositions Is Nothing) Then
                    Me._tblGovApptPositions = New TrackableCollection(Of tblGovApptPosition)()
                    AddHandler Me._tblGovApptPositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovApptPositions)
                End If
                Return Me._tblGovApptPositions
            End Get
            Set(value As TrackableCollection(Of tblGovApptPosition))
                If (Not Object.ReferenceEquals(Me._tblGovApptPositions, value)) Then
                    ' Swapping instances is refused while tracking is on because items already
                    ' inside the new collection raise no CollectionChanged, so they would get no
                    ' back-reference and no recorded addition.
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException($"Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' The old collection is unhooked first so later edits to it no longer touch
                    ' this record; the new one is hooked so its future edits do.
                    If (Not Me._tblGovApptPositions Is Nothing) Then
                        RemoveHandler Me._tblGovApptPositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovApptPositions)
                    End If
                    Me._tblGovApptPositions = value
                    If (Not Me._tblGovApptPositions Is Nothing) Then
                        AddHandler Me._tblGovApptPositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovApptPositions)
                    End If
                    ' Raises PropertyChanged without passing through OnPropertyChanged, so
                    ' replacing a collection leaves the tracker state untouched.
                    Me.OnNavigationPropertyChanged("tblGovApptPositions")
                End If
            End Set
        End Property
        Private _tblGovApptPositions As TrackableCollection(Of tblGovApptPosition)

        <DataMember>
        Public Property tblGovPosCompositions() As TrackableCollection(Of tblGovPosComposition)
            Get
                If (Me._tblGovPosCompositions Is Nothing) Then
                    Me._tblGovPosCompositions = New TrackableCollection(Of tblGovPosComposition)()
                    AddHandler Me._tblGovPosCompositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovPosCompositions)
                End If
                Return Me._tblGovPosCompositions
            End Get
            Set(value As TrackableCollection(Of tblGovPosComposition))
                If (Not Object.ReferenceEquals(Me._tblGovPosCompositions, value)) Then
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Throw New InvalidOperationException($"Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If (Not Me._tblGovPosCompositions Is Nothing) Then
                        RemoveHandler Me._tblGovPosCompositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovPosCompositions)
                    End If
                    Me._tblGovPosCompositions = value
                    If (Not Me._tblGovPosCompositions Is Nothing) Then
                        AddHandler Me._tblGovPosCompositions.CollectionChanged, New System.Collections.Specialized.NotifyCollectionChangedEventHandler(AddressOf Me.FixuptblGovPosCompositions)
                    End If
                    Me.OnNavigationPropertyChanged("tblGovPosCompositions")
                End If
            End Set
        End Property

        Private _tblGovPosCompositions As TrackableCollection(Of tblGovPosComposition)


#End Region

#Region " Change Tracking"


        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' A record in any state other than Added or Deleted becomes Modified on its first
            ' scalar change; Added and Deleted records are never downgraded to Modified here.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Private, yet bound to INotifyPropertyChanged.PropertyChanged, so subscribers attach
        ''' through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access with HandleObjectStateChanging attached, so callers see
                ' a Nothing tracker only if one was explicitly set to Nothing.
                If Me._changeTracker Is Nothing Then
                    Me._changeTracker = New ObjectChangeTracker()
                    AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
                End If
                Return Me._changeTracker
            End Get
            Set(value As ObjectChangeTracker)

                ' Moving the handler from the old tracker to the new one ensures only the current
                ' tracker's state changes clear this record's collections.
                If (Not Me._changeTracker Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
                End If
                Me._changeTracker = value
                If (Not Me._changeTracker Is Nothing) Then
                    AddHandler Me._changeTracker.ObjectStateChanging, New EventHandler(Of ObjectStateChangingEventArgs)(AddressOf Me.HandleObjectStateChanging)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Under DataContractSerializer the tracker is carried by the ChangeTracker property's
        ''' DataMember, not this field, so its setter re-attaches the handler on load.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker


        ''' <summary>
        ''' Only a move into Deleted triggers action, emptying both collections so a deleted
        ''' position keeps no children; other state changes are ignored.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                Me.ClearNavigationProperties()
            End If
        End Sub

#End Region

#Region " Deserialization Methods"

        Protected Property IsDeserializing() As Boolean
            Get
                Return Me._isDeserializing
            End Get
            Private Set(value As Boolean)
                Me._isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' Runs before any data member is read back, so both fixup handlers return early while
            ' the serializer fills the collections.
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Cleared first, then tracking enabled, so the record leaves deserialization ready to
            ' log changes; from here collection replacement and key changes throw.
            Me.IsDeserializing = False
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

#End Region


#Region " Clear Navigation Properties"

        Protected Overridable Sub ClearNavigationProperties()
            Me.tblGovApptPositions.Clear()
            Me.tblGovPosCompositions.Clear()
        End Sub

#End Region

#Region "Fixup Colections"


        Private Sub FixuptblGovApptPositions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Skipping during deserialization keeps loaded children from being recorded as
            ' additions.
            If (Me.IsDeserializing) Then
                Return
            End If
            If (Not e.NewItems Is Nothing) Then
                For Each item As tblGovApptPosition In e.NewItems
                    item.tblGovPosition = Me
                    ' An untracked child is started first so it is already tracking before the
                    ' addition is logged on this position.
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGovApptPositions", item)
                    End If
                Next
            End If
            If (Not e.OldItems Is Nothing) Then
                For Each item As tblGovApptPosition In e.OldItems
                    ' Only a back-reference still pointing here is cleared; a child already
                    ' assigned to another position keeps it.
                    If (object.ReferenceEquals(item.tblGovPosition, Me)) Then

                        item.tblGovPosition = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGovApptPositions", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Mirrors FixuptblGovApptPositions for compositions, logging under the
        ''' "tblGovPosCompositions" name so the tracker keeps the two collections' changes apart.
        ''' </summary>
        Private Sub FixuptblGovPosCompositions(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If (Me.IsDeserializing) Then
                Return
            End If
            If (Not e.NewItems Is Nothing) Then
                For Each item As tblGovPosComposition In e.NewItems
                    item.tblGovPosition = Me
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                            item.StartTracking()
                        End If
                        Me.ChangeTracker.RecordAdditionToCollectionProperties("tblGovPosCompositions", item)
                    End If
                Next
            End If
            If (Not e.OldItems Is Nothing) Then
                For Each item As tblGovPosComposition In e.OldItems
                    ' Guards against a composition that was moved to a different position before
                    ' its removal here was reported.
                    If (object.ReferenceEquals(item.tblGovPosition, Me)) Then

                        item.tblGovPosition = Nothing
                    End If
                    If (Me.ChangeTracker.ChangeTrackingEnabled) Then
                        Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblGovPosCompositions", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class



End Namespace
