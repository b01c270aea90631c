' Holds one report technique row as a self-tracking entity. It carries scalar columns, one parent
' category reference and two child collections, all kept in step with an ObjectChangeTracker.
' Scalar setters pass old values to the tracker and mark the entity Modified. Navigation setters
' and collection-change handlers keep both ends of each relation pointing at each other and log
' added items, removed items and original references. Fix-up pauses while the
' DataContractSerializer rebuilds an instance, and tracking is switched on once it finishes.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer write shared objects once and restore references, so
    ''' a category and its tblReportTechniques list can point back at the same instance; the
    ''' KnownType entries name the related types reached through the navigation members.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True)>
    <KnownType(GetType(tblReportDisciplineTechnique))>
    <KnownType(GetType(tblReportTechniqueCategory))>
    <KnownType(GetType(tblReportTechniqueLevel))>
    Public Class tblReportTechnique
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Every new instance gets a fresh Guid key. The assignments run through the setters, so
        ''' each is compared first: TechniqueDsc goes from Nothing to the empty string and raises a
        ''' change, while Archive = False matches the field's default and is skipped.
        ''' </summary>
        Public Sub New()
            ReportTechnique = Guid.NewGuid()
            TechniqueDsc = ""
            Archive = False
        End Sub

#Region "Primitive Properties"

        <DataMember()>
        Public Property [ReportTechnique]() As System.Guid
            Get
                Return _reportTechnique
            End Get
            Set(value As System.Guid)
                ' With tracking on, the key may change only while the entity is still Added;
                ' otherwise the throw stops the edit before the field or the state is touched.
                If Not Equals(_reportTechnique, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ReportTechnique' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _reportTechnique = value
                    OnPropertyChanged("ReportTechnique")
                End If
            End Set
        End Property
        Private _reportTechnique As System.Guid

        <DataMember()>
        Public Property [ReportTechniqueCategory]() As System.Guid
            Get
                Return _reportTechniqueCategory
            End Get
            Set(value As System.Guid)
                If Not Equals(_reportTechniqueCategory, value) Then
                    ' The old foreign key goes to the tracker before anything changes, so the
                    ' value from before this edit is what gets recorded.
                    ChangeTracker.RecordOriginalValue("ReportTechniqueCategory", _reportTechniqueCategory)
                    ' During deserialization the category object and this key can be restored in
                    ' either order, so the navigation is left alone.
                    If Not IsDeserializing Then
                        ' A loaded category whose key differs from the new value would contradict
                        ' it, so the reference is dropped. Example: the category has key A and the
                        ' key is set to B. tblReportTechniqueCategory becomes Nothing, its fixup
                        ' removes this technique from A's list, and only then is the field set to
                        ' B.
                        If tblReportTechniqueCategory IsNot Nothing AndAlso Not Equals(tblReportTechniqueCategory.ReportTechniqueCategory, value) Then
                            tblReportTechniqueCategory = Nothing
                        End If
                    End If
                    _reportTechniqueCategory = value
                    OnPropertyChanged("ReportTechniqueCategory")
                End If
            End Set
        End Property
        Private _reportTechniqueCategory As System.Guid

        <DataMember()>
        Public Property [TechniqueDsc]() As System.String
            Get
                Return _techniqueDsc
            End Get
            Set(value As System.String)
                ' Equals here is the shared Object.Equals, so Nothing and the empty string count
                ' as different values and either change fires.
                If Not Equals(_techniqueDsc, value) Then
                    ChangeTracker.RecordOriginalValue("TechniqueDsc", _techniqueDsc)
                    _techniqueDsc = value
                    OnPropertyChanged("TechniqueDsc")
                End If
            End Set
        End Property
        Private _techniqueDsc As System.String

        <DataMember()>
        Public Property [Archive]() As System.Boolean
            Get
                Return _archive
            End Get
            Set(value As System.Boolean)
                If Not Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As System.Boolean

#End Region

#Region "Navigation Properties"

        ''' <summary>
        ''' Created on first read with the fix-up handler attached straight away, so items added to
        ''' a fresh collection are still linked back to this technique.
        ''' </summary>
        <DataMember()>
        Public Property tblReportDisciplineTechniques() As TrackableCollection(Of tblReportDisciplineTechnique)
            Get
                If _tblReportDisciplineTechniques Is Nothing Then
                    _tblReportDisciplineTechniques = New TrackableCollection(Of tblReportDisciplineTechnique)()
                    AddHandler _tblReportDisciplineTechniques.CollectionChanged, AddressOf FixuptblReportDisciplineTechniques
                End If
                Return _tblReportDisciplineTechniques
            End Get
            Set(value As TrackableCollection(Of tblReportDisciplineTechnique))
                ' Swapping the whole list is refused while tracking is on, because this setter
                ' records nothing in the tracker. When it is allowed, the handler moves from the
                ' old list to the new one, so later edits to the old list no longer touch this
                ' entity.
                If Not Object.ReferenceEquals(_tblReportDisciplineTechniques, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblReportDisciplineTechniques IsNot Nothing Then
                        RemoveHandler _tblReportDisciplineTechniques.CollectionChanged, AddressOf FixuptblReportDisciplineTechniques
                    End If
                    _tblReportDisciplineTechniques = value
                    If _tblReportDisciplineTechniques IsNot Nothing Then
                        AddHandler _tblReportDisciplineTechniques.CollectionChanged, AddressOf FixuptblReportDisciplineTechniques
                    End If
                    OnNavigationPropertyChanged("tblReportDisciplineTechniques")
                End If
            End Set
        End Property
        Private _tblReportDisciplineTechniques As TrackableCollection(Of tblReportDisciplineTechnique)

        <DataMember()>
        Public Property tblReportTechniqueCategory() As tblReportTechniqueCategory
            Get
                Return _tblReportTechniqueCategory
            End Get
            Set(value As tblReportTechniqueCategory)
                ' Reference comparison, so assigning the same category is a no-op. The previous
                ' value is captured before the field changes so the fixup can detach this
                ' technique from it.
                If Not Object.ReferenceEquals(_tblReportTechniqueCategory, value) Then
                    Dim previousValue As tblReportTechniqueCategory = _tblReportTechniqueCategory
                    _tblReportTechniqueCategory = value
                    FixuptblReportTechniqueCategory(previousValue)
                    OnNavigationPropertyChanged("tblReportTechniqueCategory")
                End If
            End Set
        End Property
        Private _tblReportTechniqueCategory As tblReportTechniqueCategory

        ''' <summary>
        ''' Same lazy creation and handler wiring as tblReportDisciplineTechniques, here for level
        ''' rows.
        ''' </summary>
        <DataMember()>
        Public Property tblReportTechniqueLevels() As TrackableCollection(Of tblReportTechniqueLevel)
            Get
                If _tblReportTechniqueLevels Is Nothing Then
                    _tblReportTechniqueLevels = New TrackableCollection(Of tblReportTechniqueLevel)()
                    AddHandler _tblReportTechniqueLevels.CollectionChanged, AddressOf FixuptblReportTechniqueLevels
                End If
                Return _tblReportTechniqueLevels
            End Get
            Set(value As TrackableCollection(Of tblReportTechniqueLevel))
                ' Same guard and handler hand-over as the discipline list.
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
        Private _tblReportTechniqueLevels As TrackableCollection(Of tblReportTechniqueLevel)

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Any state other than Added or Deleted becomes Modified on a scalar edit, so an edit
        ''' never turns a new or deleted entity into a modified one.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes only notify listeners and leave State untouched; relation edits are
        ''' logged through the tracker's original values and collection records instead.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Created on first access and subscribed at once, so every path that touches the tracker
        ''' also gets the delete handling below.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' A replaced tracker loses the subscription, so state changes on a discarded
                ' tracker no longer clear this entity's relations.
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
        ''' NonSerialized affects only Serializable-style formatting; DataContract serialization
        ''' still carries the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Just before the entity becomes Deleted, its relations are cleared so the category and
        ''' the child rows no longer refer to it.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' The serializer calls this before members are filled. The flag makes the fix-up handlers
        ''' and the foreign-key check stand aside while both ends of each relation are restored as
        ''' written.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            ' Fix-up resumes, and tracking is enabled so edits to a deserialized or cloned entity
            ' are recorded; if no tracker came through serialization, the getter creates one
            ' first.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Nulling the category goes through its setter, so the fixup removes this technique from
        ''' that category's list; the child lists are emptied through their own Clear.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblReportDisciplineTechniques.Clear()
            tblReportTechniqueCategory = Nothing
            tblReportTechniqueLevels.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        ''' <summary>
        ''' Keeps both ends of the category relation in step after the reference has changed.
        ''' </summary>
        Private Sub FixuptblReportTechniqueCategory(previousValue As tblReportTechniqueCategory)
            If IsDeserializing Then
                Return
            End If

            ' Detach from the old category first. The removal raises that category's collection
            ' handler, which nulls this reference only if it still points at the old category, so
            ' the new value already stored survives.
            If previousValue IsNot Nothing AndAlso previousValue.tblReportTechniques.Contains(Me) Then
                previousValue.tblReportTechniques.Remove(Me)
            End If

            If tblReportTechniqueCategory IsNot Nothing Then
                ' Contains prevents adding twice. The category's handler reacts to this Add by
                ' setting this reference to the same category, which the setter ignores, and that
                ' ends the round trip.
                If Not tblReportTechniqueCategory.tblReportTechniques.Contains(Me) Then
                    tblReportTechniqueCategory.tblReportTechniques.Add(Me)
                End If

                ' Copies the category's key into the foreign key; the setter finds the navigation
                ' already matching and leaves it.
                ReportTechniqueCategory = tblReportTechniqueCategory.ReportTechniqueCategory
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Going back to the recorded original removes the entry, so switching A to B and
                ' then back to A leaves nothing pending; any other change hands previousValue to
                ' RecordOriginalValue.
                If ChangeTracker.OriginalValues.ContainsKey("tblReportTechniqueCategory") AndAlso (ChangeTracker.OriginalValues("tblReportTechniqueCategory") Is tblReportTechniqueCategory) Then
                    ChangeTracker.OriginalValues.Remove("tblReportTechniqueCategory")
                Else
                    ChangeTracker.RecordOriginalValue("tblReportTechniqueCategory", previousValue)
                End If
                ' A category joined to a tracked technique has StartTracking called on it when it
                ' is not yet tracking.
                If tblReportTechniqueCategory IsNot Nothing AndAlso Not tblReportTechniqueCategory.ChangeTracker.ChangeTrackingEnabled Then
                    tblReportTechniqueCategory.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs on each change to tblReportDisciplineTechniques. New items are pointed at this
        ''' technique, and removed items are released.
        ''' </summary>
        Private Sub FixuptblReportDisciplineTechniques(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblReportDisciplineTechnique In e.NewItems
                    ' Setting the child's back reference lets the child's own fixup keep the other
                    ' side in step.
                    item.tblReportTechnique = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' StartTracking is called on an untracked child before the addition is
                        ' logged, so the child joins a tracked graph with tracking on.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportDisciplineTechniques", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblReportDisciplineTechnique In e.OldItems
                    ' Clear the back reference only if the child still points here; a child
                    ' already moved to another technique has been repointed and must keep that
                    ' reference.
                    If Object.ReferenceEquals(item.tblReportTechnique, Me) Then
                        item.tblReportTechnique = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportDisciplineTechniques", item)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same handling as FixuptblReportDisciplineTechniques, for level rows logged under
        ''' tblReportTechniqueLevels.
        ''' </summary>
        Private Sub FixuptblReportTechniqueLevels(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblReportTechniqueLevel In e.NewItems
                    item.tblReportTechnique = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportTechniqueLevels", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblReportTechniqueLevel In e.OldItems
                    If Object.ReferenceEquals(item.tblReportTechnique, Me) Then
                        item.tblReportTechnique = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportTechniqueLevels", item)
                    End If
                Next
            End If
        End Sub

#End Region

#Region "Public Interface"
        ''' <summary>
        ''' The record card shows the technique description.
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return TechniqueDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return ReportTechnique
            End Get
        End Property
        ''' <summary>
        ''' Names the key column behind RecordCardID.
        ''' </summary>
        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "ReportTechnique"
            End Get
        End Property
        ''' <summary>
        ''' Goes through the Archive setter, so the old value is recorded and the entity is marked
        ''' Modified.
        ''' </summary>
        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            Me.Archive = Archive
        End Sub
        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Archive
        End Function

        ''' <summary>
        ''' Deletion is handed to the MarkAllAsDeleted extension on this entity.
        ''' </summary>
        Public Sub Delete() Implements IRecordCard.Delete
            Me.MarkAllAsDeleted()
        End Sub

        ''' <summary>
        ''' Reads the field directly; this is the same Guid that RecordCardID returns.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _reportTechnique
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Report Technique"
        End Function

        ''' <summary>
        ''' Lists the editable columns: the key ReportTechnique and the navigation members are left
        ''' out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim FinalList As New List(Of String)

            FinalList.Add("ReportTechniqueCategory")
            FinalList.Add("TechniqueDsc")
            FinalList.Add("Archive")

            Return FinalList
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Lower-casing makes the match case-insensitive, so ReportTechniqueCategory in any
            ' casing maps to the category type; every other name returns Nothing.
            Select Case ForeignKeyPropertyName.ToLower
                Case "reporttechniquecategory" : Return GetType(tblReportTechniqueCategory)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblReportTechniques"
        End Function

        ''' <summary>
        ''' Add an entity to its specific parent collection - The parent collections are wrapper for implementing the Add/Remove ChangeTracking.
        ''' </summary>
        ''' <param name="Entity">Entity to add to collection</param>
        ''' <returns>True if entity was added, False if entity is not handled</returns>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Matches the exact runtime type, so a subclass of either child type returns False.
            ' Adding through the collection, rather than setting the child's reference, lets the
            ' fix-up handler link both sides and log the addition.
            Dim objEntityType = Entity.GetType()
            If objEntityType = GetType(tblReportDisciplineTechnique) Then
                tblReportDisciplineTechniques.Add(Entity)
                Return True
            ElseIf objEntityType = GetType(tblReportTechniqueLevel) Then
                tblReportTechniqueLevels.Add(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Remove an entity from its specific parent collection - The parent collections are wrapper for implementing the Add/Remove ChangeTracking.
        ''' </summary>
        ''' <param name="Entity">Entity to remove from collection</param>
        ''' <returns>True if entity was removed, False if entity is not handled</returns>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' True means the type was handled, not that the entity was found: removing an entity
            ' the list does not hold still returns True here.
            Dim objEntityType = Entity.GetType()
            If objEntityType = GetType(tblReportDisciplineTechnique) Then
                tblReportDisciplineTechniques.Remove(Entity)
                Return True
            ElseIf objEntityType = GetType(tblReportTechniqueLevel) Then
                tblReportTechniqueLevels.Remove(Entity)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Deep copy by a DataContractSerializer round trip. Because the navigation members are
        ''' data members, the copy brings along the related objects reachable through them.
        ''' OnDeserializedMethod leaves the copy with tracking on.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim ser As New DataContractSerializer(GetType(tblReportTechnique))
            Using stream As New MemoryStream()
                ser.WriteObject(stream, Me)
                stream.Position = 0
                Return DirectCast(ser.ReadObject(stream), tblReportTechnique)
            End Using
        End Function
#End Region

    End Class
End Namespace
