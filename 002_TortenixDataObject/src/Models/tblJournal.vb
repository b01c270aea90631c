' Defines a serializable journal header that tracks its own changes and owns a TrackableCollection
' of journal lines, kept linked in both directions. Scalar setters record old values and mark the
' object Modified. Adding or removing a line raises CollectionChanged, which FixuptblJournalLines
' handles by setting or clearing the line's tblJournal back-reference and recording the membership
' change with the tracker. During deserialization that handler does nothing, and tracking is
' switched on once loading ends. AddEntityToCollection and RemoveEntityFromCollection give callers
' a type-checked route into and out of the collection.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    <KnownType(GetType(tblJournalLine))>
    <DataContract(IsReference:=True)>
    <Serializable>
    Public Class tblJournal
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' TransDate takes the local clock time at construction, TransID gets a new Guid, and
        ''' RequiresFinanceSync starts True. Each is set through its setter, so the usual change
        ''' logic runs.
        ''' </summary>
        Sub New()
            Me.TransDate = DateTime.Now
            Me.TransID = System.Guid.NewGuid()
            Me.RequiresFinanceSync = True
        End Sub

        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me.TransID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Journal"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim result As New List(Of String)

            result.Add("TransDate")
            result.Add("TransNo")
            result.Add("RequiresFinanceSync")

            Return result
        End Function

        ''' <summary>
        ''' No foreign-key names are listed, so every name gives Nothing.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()

            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Accepts only an entity whose runtime type is exactly tblJournalLine; a derived type
        ''' fails the = test. The entity is added to tblJournalLines, which triggers
        ''' FixuptblJournalLines. Any other type leaves the collection alone and returns False.
        ''' </summary>
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim IT As Type = Entity.GetType()
            If IT = GetType(tblJournalLine) Then
                tblJournalLines.Add(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Removal also goes through the collection, so FixuptblJournalLines clears the line's
        ''' back-reference if it still points at this journal.
        ''' </summary>
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim IT As Type = Entity.GetType()
            If IT = GetType(tblJournalLine) Then
                tblJournalLines.Remove(Entity)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Round-trips the journal through the DataContractSerializer. Since tblJournalLines is a
        ''' data member and KnownType names tblJournalLine, the lines are copied with it. The copied
        ''' journal ends with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim s As New System.Runtime.Serialization.DataContractSerializer(GetType(tblJournal))
            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                s.WriteObject(ms, Me)
                ms.Position = 0
                Return DirectCast(s.ReadObject(ms), tblJournal)
            End Using
        End Function

        <DataMember()>
        Public Property TransID() As Guid
            Get
                Return _TransID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_TransID, value) Then
                    ' Only an untracked or Added journal may change TransID, which guards the
                    ' identity that EntityKey returns.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property '" + "TransID" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _TransID = value
                    OnPropertyChanged("TransID")
                End If
            End Set
        End Property
        Private _TransID As Guid

        <DataMember()>
        Public Property TransDate() As Date
            Get
                Return _TransDate
            End Get
            Set(value As Date)
                If Not Object.Equals(_TransDate, value) Then
                    ChangeTracker.RecordOriginalValue("TransDate", _TransDate)
                    _TransDate = value
                    OnPropertyChanged("TransDate")
                End If
            End Set
        End Property
        Private _TransDate As Date

        <DataMember()>
        Public Property TransNo() As Integer
            Get
                Return _TransNo
            End Get
            Set(value As Integer)
                If Not Object.Equals(_TransNo, value) Then
                    ChangeTracker.RecordOriginalValue("TransNo", _TransNo)
                    _TransNo = value
                    OnPropertyChanged("TransNo")
                End If
            End Set
        End Property
        Private _TransNo As Integer

        <DataMember()>
        Public Property RequiresFinanceSync() As Boolean
            Get
                Return _RequiresFinanceSync
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_RequiresFinanceSync, value) Then
                    ChangeTracker.RecordOriginalValue("RequiresFinanceSync", _RequiresFinanceSync)
                    _RequiresFinanceSync = value
                    OnPropertyChanged("RequiresFinanceSync")
                End If
            End Set
        End Property
        Private _RequiresFinanceSync As Boolean

#Region "Collections"

        ''' <summary>
        ''' The getter creates the collection on first use and hooks FixuptblJournalLines, so lines
        ''' added to a newly built journal are still linked back.
        ''' </summary>
        <DataMember()>
        Public Property tblJournalLines() As TrackableCollection(Of tblJournalLine)
            Get
                If _tblJournalLines Is Nothing Then
                    _tblJournalLines = New TrackableCollection(Of tblJournalLine)()
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                Return _tblJournalLines
            End Get

            Set(value As TrackableCollection(Of tblJournalLine))
                ' Swapping the whole collection is allowed only while tracking is off, because
                ' membership is recorded per item through CollectionChanged, which a wholesale
                ' swap bypasses. The handler moves from the old collection to the new one.
                If Not Object.ReferenceEquals(_tblJournalLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblJournalLines IsNot Nothing Then
                        RemoveHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    _tblJournalLines = value
                    If _tblJournalLines IsNot Nothing Then
                        AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                    End If
                    OnNavigationPropertyChanged("tblJournalLines")
                End If
            End Set
        End Property
        Private _tblJournalLines As TrackableCollection(Of tblJournalLine)

#End Region

#Region "INotifyPropertyChanged Implementation"

        ''' <summary>
        ''' Marks the journal Modified unless it is already Added or Deleted, then notifies
        ''' listeners.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If Not (ChangeTracker.State = ObjectState.Added OrElse ChangeTracker.State = ObjectState.Deleted) Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

        ''' <summary>
        ''' Lazy creation in the getter and the handler moves in the setter keep the state-change
        ''' handler attached only to the current tracker.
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
                If _changeTracker IsNot Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Deleting the journal empties tblJournalLines through ClearNavigationProperties.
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
        ''' Set before members are read, so FixuptblJournalLines ignores the lines the serializer
        ''' adds.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' A deserialized journal, including a Clone result, resumes tracking, so later TransID
            ' changes are guarded.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            tblJournalLines.Clear()
        End Sub

#End Region

        ''' <summary>
        ''' Runs for every add and remove on tblJournalLines. A replaced item appears in both
        ''' NewItems and OldItems and is handled by both loops.
        ''' </summary>
        Private Sub FixuptblJournalLines(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblJournalLine In e.NewItems
                    ' Each added line points back to this journal. When the journal is tracked, an
                    ' untracked line starts tracking before the addition is recorded.
                    item.tblJournal = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblJournalLine In e.OldItems
                    ' A removed line's back-reference is cleared only if it still names this
                    ' journal, so a line already moved to another journal keeps its new parent.
                    ' The removal is recorded in either case.
                    If Object.ReferenceEquals(item.tblJournal, Me) Then
                        item.tblJournal = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If
        End Sub

    End Class

End Namespace
