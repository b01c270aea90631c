' Models a report discipline as a self-tracking entity: a Guid key, a description, an archive
' flag, a reportable flag and three child collections of activities, comments and techniques. Each
' primitive setter records the old value in the ChangeTracker and then calls OnPropertyChanged,
' which moves the state to Modified. Adding to or removing from a child collection raises
' CollectionChanged, and the matching Fixup handler sets or clears the child's back-reference and
' records the change when tracking is on. A tracker change to the Deleted state empties all three
' collections. Clone round-trips the object through DataContractSerializer, and the
' deserialization callbacks hold back fixup until loading ends and then turn tracking on.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Runtime.Serialization.Formatters

Namespace Models

    ''' <summary>
    ''' IsReference:=True makes the serializer keep object identity. This matters because each child
    ''' points back to this parent through its tblReportDiscipline property. The KnownType entries
    ''' let the three child types appear in a serialized graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivity))>
    <KnownType(GetType(tblReportDisciplineComment))>
    <KnownType(GetType(tblReportDisciplineTechnique))>
    Public Class tblReportDiscipline
		Implements IRecordCard
		Implements IObjectWithChangeTracker
		Implements INotifyPropertyChanged

		''' <summary>
		''' Assigning the key through the property creates the tracker lazily. That setter can throw
		''' only when tracking is already enabled and the state is not Added. IsReportable is set
		''' through its field, so the default True is not recorded as an original value.
		''' </summary>
		Public Sub New()
			ReportDiscipline = Guid.NewGuid
			DisciplineDsc = ""
			_isReportable = True
		End Sub

		''' <summary>
		''' The description doubles as the record card's display text.
		''' </summary>
		Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
			Get
				Return DisciplineDsc
			End Get
		End Property

		Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
			Get
				Return ReportDiscipline
			End Get
		End Property

		''' <summary>
		''' This literal must match the key property's name, ReportDiscipline, if that property is
		''' ever renamed.
		''' </summary>
		Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
			Get
				Return "ReportDiscipline"
			End Get
		End Property

		''' <summary>
		''' This goes through the Archive property rather than the field, so the old value is
		''' recorded and the state can become Modified.
		''' </summary>
		Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
			Me.Archive = Archive
		End Sub

		Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
			Return Archive
		End Function

		Public Sub Delete() Implements IRecordCard.Delete
			Call Me.MarkAllAsDeleted()
		End Sub

		''' <summary>
		''' Reads the key's backing field directly, so it returns the same value as RecordCardID.
		''' </summary>
		Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
			Return _reportDiscipline
		End Function

		Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
			Return "Report Discipline"
		End Function

		''' <summary>
		''' Lists the three editable primitive properties. The key and the navigation collections
		''' are left out, so a new editable column needs an entry here.
		''' </summary>
		Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

			GetDataboundProperties = New List(Of String)

			GetDataboundProperties.Add("DisciplineDsc")
			GetDataboundProperties.Add("Archive")
			GetDataboundProperties.Add("IsReportable")

		End Function

		''' <summary>
		''' Returns Nothing for every name because this class declares no parent navigation
		''' property. A Nothing argument throws at ToLower before the return is reached.
		''' </summary>
		Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
			Dim _PropertyName As String = ForeignKeyPropertyName.ToLower

			Return Nothing

		End Function

		Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
			Return ""
		End Function

		''' <summary>
		''' Matches on the exact runtime type, so a subclass of a child type falls to Case Else and
		''' returns False without touching any collection. For example, adding a tblActivity raises
		''' CollectionChanged, and FixuptblActivities then sets the activity's tblReportDiscipline
		''' to this object.
		''' </summary>
		Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

			Select Case Entity.GetType
				Case GetType(tblActivity)
					tblActivities.Add(Entity)
					Return True
				Case GetType(tblReportDisciplineComment)
					tblReportDisciplineComments.Add(Entity)
					Return True
				Case GetType(tblReportDisciplineTechnique)
					tblReportDisciplineTechniques.Add(Entity)
					Return True
				Case Else
					Return False

			End Select

		End Function

		''' <summary>
		''' Mirrors AddEntityToCollection. The result of Remove is ignored, so True comes back even
		''' when the entity was not in the collection.
		''' </summary>
		Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

			Select Case Entity.GetType
				Case GetType(tblActivity)
					tblActivities.Remove(Entity)
					Return True
				Case GetType(tblReportDisciplineComment)
					tblReportDisciplineComments.Remove(Entity)
					Return True
				Case GetType(tblReportDisciplineTechnique)
					tblReportDisciplineTechniques.Remove(Entity)
					Return True
				Case Else
					Return False

			End Select

		End Function

        ''' <summary>
        ''' Makes a deep copy by writing to and reading from memory. Children, their back-references
        ''' and the ChangeTracker are DataMembers, so the copy carries them, and IsReference keeps
        ''' shared references shared inside the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim serializer As DataContractSerializer = New DataContractSerializer(GetType(tblReportDiscipline))

            Using stream As New System.IO.MemoryStream

                serializer.WriteObject(stream, Me)
                ' Rewinds the stream so ReadObject starts at the written data and not at its end.
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblReportDiscipline)

            End Using

        End Function

#Region "Primitive Properties"

        Private _reportDiscipline As [Guid]
        <DataMember()>
        Public Property ReportDiscipline() As Guid
            Get
                Return _reportDiscipline
            End Get
            Set(value As Guid)
                ' When the value is unchanged the setter does nothing, so neither the tracker nor
                ' PropertyChanged sees the assignment.
                If Not Object.Equals(_reportDiscipline, value) Then
                    ' A tracked entity may change its key only while Added. A loaded entity in the
                    ' Unchanged state throws, while a new entity in the Added state accepts the
                    ' change. No original value is recorded for the key.
                    If Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added Then
                        ' Cannot modify a key property after added
                        Throw New InvalidOperationException("The property 'ReportDiscipline' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _reportDiscipline = value
                    OnPropertyChanged("ReportDiscipline")
                End If
            End Set
        End Property

        Private _disciplineDsc As [String]
        <DataMember()>
        Public Property DisciplineDsc() As [String]
            Get
                Return _disciplineDsc
            End Get
            Set(value As [String])
                If Not Object.Equals(_disciplineDsc, value) Then
                    ' The old value has to be recorded before the field is overwritten, otherwise
                    ' the tracker would store the new value as the original.
                    ChangeTracker.RecordOriginalValue("DisciplineDsc", _disciplineDsc)
                    _disciplineDsc = value
                    OnPropertyChanged("DisciplineDsc")
                End If
            End Set
        End Property

        Private _archive As Boolean
        <DataMember()>
        Public Property Archive As Boolean
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
            Get
                Return _archive
            End Get
        End Property

        ''' <summary>
        ''' The constructor sets this to True, so new disciplines start as reportable.
        ''' </summary>
        Private _isReportable As Boolean
        <DataMember()>
        Public Property IsReportable As Boolean
            Set(value As Boolean)
                If Not Object.Equals(_isReportable, value) Then
                    ChangeTracker.RecordOriginalValue("IsReportable", _isReportable)
                    _isReportable = value
                    OnPropertyChanged("IsReportable")
                End If
            End Set
            Get
                Return _isReportable
            End Get
        End Property

#End Region

#Region "Navigation Properties"

        Private _tblActivities As TrackableCollection(Of tblActivity)
        <DataMember()>
        Public Property tblActivities() As TrackableCollection(Of tblActivity)
            Get
                ' Creating the collection lazily with its handler attached means the getter never
                ' returns Nothing, and items added later are always fixed up.
                If _tblActivities Is Nothing Then
                    _tblActivities = New TrackableCollection(Of tblActivity)()
                    AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                End If
                Return _tblActivities
            End Get
            Set(value As TrackableCollection(Of tblActivity))
                If Not Object.ReferenceEquals(_tblActivities, value) Then
                    ' Replacing the collection is allowed only while tracking is off. Items
                    ' already in the new collection raise no CollectionChanged, so their
                    ' back-references are not set here.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler is detached from the old collection so later edits to it no
                    ' longer reach back into this entity.
                    If _tblActivities IsNot Nothing Then
                        RemoveHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                    End If
                    _tblActivities = value
                    If _tblActivities IsNot Nothing Then
                        AddHandler _tblActivities.CollectionChanged, AddressOf FixuptblActivities
                    End If
                    ' Raises PropertyChanged without changing the entity's state.
                    OnNavigationPropertyChanged("tblActivities")
                End If
            End Set
        End Property

        Private _tblReportDisciplineComments As TrackableCollection(Of tblReportDisciplineComment)
        <DataMember()>
        Public Property tblReportDisciplineComments() As TrackableCollection(Of tblReportDisciplineComment)
            Get
                ' Uses the same lazy-create pattern as tblActivities, so this never returns
                ' Nothing.
                If _tblReportDisciplineComments Is Nothing Then
                    _tblReportDisciplineComments = New TrackableCollection(Of tblReportDisciplineComment)()
                    AddHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
                End If
                Return _tblReportDisciplineComments
            End Get
            Set(value As TrackableCollection(Of tblReportDisciplineComment))
                If Not Object.ReferenceEquals(_tblReportDisciplineComments, value) Then
                    ' As with tblActivities, the whole collection can be replaced only while
                    ' tracking is disabled.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblReportDisciplineComments IsNot Nothing Then
                        RemoveHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
                    End If
                    _tblReportDisciplineComments = value
                    If _tblReportDisciplineComments IsNot Nothing Then
                        AddHandler _tblReportDisciplineComments.CollectionChanged, AddressOf FixuptblReportDisciplineComments
                    End If
                    OnNavigationPropertyChanged("tblReportDisciplineComments")
                End If
            End Set
        End Property

        Private _tblReportDisciplineTechniques As TrackableCollection(Of tblReportDisciplineTechnique)
        <DataMember()>
        Public Property tblReportDisciplineTechniques() As TrackableCollection(Of tblReportDisciplineTechnique)
            Get
                ' Uses the same lazy-create pattern, with FixuptblReportDisciplineTechniques
                ' attached.
                If _tblReportDisciplineTechniques Is Nothing Then
                    _tblReportDisciplineTechniques = New TrackableCollection(Of tblReportDisciplineTechnique)()
                    AddHandler _tblReportDisciplineTechniques.CollectionChanged, AddressOf FixuptblReportDisciplineTechniques
                End If
                Return _tblReportDisciplineTechniques
            End Get
            Set(value As TrackableCollection(Of tblReportDisciplineTechnique))
                If Not Object.ReferenceEquals(_tblReportDisciplineTechniques, value) Then
                    ' Replacement is again refused while tracking is enabled.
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

#End Region

#Region "ChangeTracking"

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' Added and Deleted are kept, because an unsaved insert or a pending delete must not
            ' become an update. Unchanged and Modified both end as Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added) AndAlso (Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes leave the state alone, because the Fixup handlers record collection
        ''' additions and removals separately.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so listeners subscribe through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Creates the tracker on first access and hooks its state-change event, so
                ' HandleObjectStateChanging is always attached.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' Unhooks the previous tracker so its later state changes no longer clear this
                ' entity's collections.
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized> Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' A move to Deleted empties every child collection. Each Clear goes through the Fixup
        ''' handlers, which release back-references that still point here.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean
        ' True if the entity is currently being deserialized
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        ''' <summary>
        ''' Set before members are restored so the Fixup handlers return early while the serializer
        ''' fills the collections, which already carry their back-references.
        ''' </summary>
        <OnDeserializing()> Public Sub OnDeserializingMethod(context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()> Public Sub OnDeserializedMethod(context As StreamingContext)
            Me.IsDeserializing = False
            ' Tracking is switched on only after loading finishes, so objects from Clone or from a
            ' received message record edits from this point on.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clearing goes through each collection's change notification to the matching Fixup
        ''' handler.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblActivities.Clear()
            tblReportDisciplineComments.Clear()
            tblReportDisciplineTechniques.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblActivities(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Skipped while deserializing, so restoring a graph neither rewrites back-references
            ' nor records additions.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newActivity As tblActivity In e.NewItems
                    ' Points each new activity at this parent so both sides of the relationship
                    ' agree.
                    newActivity.tblReportDiscipline = Me
                    ' While the parent is tracking, an untracked child starts tracking and the
                    ' addition is recorded under the collection's name. While tracking is off,
                    ' only the back-reference is set.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not newActivity.ChangeTracker.ChangeTrackingEnabled Then
                            newActivity.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblActivities", newActivity)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldActivity As tblActivity In e.OldItems
                    ' The back-reference is cleared only while it still points here. A child
                    ' already reassigned to another discipline keeps its new parent.
                    If ReferenceEquals(oldActivity.tblReportDiscipline, Me) Then
                        oldActivity.tblReportDiscipline = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblActivities", oldActivity)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblReportDisciplineComments(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Uses the same early return during deserialization as the activities handler.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newtblReportDisciplineComment As tblReportDisciplineComment In e.NewItems
                    ' Sets the back-reference and records the addition under
                    ' "tblReportDisciplineComments".
                    newtblReportDisciplineComment.tblReportDiscipline = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not newtblReportDisciplineComment.ChangeTracker.ChangeTrackingEnabled Then
                            newtblReportDisciplineComment.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportDisciplineComments", newtblReportDisciplineComment)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldtblReportDisciplineComment As tblReportDisciplineComment In e.OldItems
                    ' Clears the back-reference only if it still names this object.
                    If ReferenceEquals(oldtblReportDisciplineComment.tblReportDiscipline, Me) Then
                        oldtblReportDisciplineComment.tblReportDiscipline = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportDisciplineComments", oldtblReportDisciplineComment)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblReportDisciplineTechniques(sender As Object, e As NotifyCollectionChangedEventArgs)
            ' Uses the same early return during deserialization.
            If Me.IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newtblReportDisciplineTechnique As tblReportDisciplineTechnique In e.NewItems
                    ' Sets the back-reference, starts child tracking and records the addition as
                    ' the other handlers do.
                    newtblReportDisciplineTechnique.tblReportDiscipline = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not newtblReportDisciplineTechnique.ChangeTracker.ChangeTrackingEnabled Then
                            newtblReportDisciplineTechnique.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblReportDisciplineTechniques", newtblReportDisciplineTechnique)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldtblReportDisciplineTechnique As tblReportDisciplineTechnique In e.OldItems
                    ' Leaves a technique alone if it has already been moved to another discipline.
                    If ReferenceEquals(oldtblReportDisciplineTechnique.tblReportDiscipline, Me) Then
                        oldtblReportDisciplineTechnique.tblReportDiscipline = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblReportDisciplineTechniques", oldtblReportDisciplineTechnique)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
