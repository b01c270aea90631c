' Represents one credit reason record as a self-tracking entity: a Guid key, a description, an
' archive flag and three child collections. Setters of the description and flag record the old
' value and move the tracker to Modified through OnPropertyChanged, while the key may only change
' when tracking is off or the object is Added. Each collection's CollectionChanged handler keeps
' the child's back-reference to this object in step and logs additions and removals with the
' tracker. These fixups are skipped during deserialization, after which tracking is switched on. A
' change to the Deleted state empties all three collections.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' IsReference keeps object identity in the serialized graph, so the cycle between this object
    ''' and its children (each child points back here) serializes once per object instead of
    ''' recursing; KnownType admits the three child types in that graph.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblDLCreditSubmission))>
    <KnownType(GetType(tblJournalLine))>
    <KnownType(GetType(tblDLCredit))>
    Public Class tblCreditReason
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Both assignments go through the property setters, so they create the ChangeTracker
        ''' lazily and raise PropertyChanged. The description starts as Nothing, so setting ""
        ''' counts as a change and is recorded as one.
        ''' </summary>
        Public Sub New()
            CreditReason = System.Guid.NewGuid()
            CreditReasonDsc = ""
        End Sub

#Region "Primitive Properties"

        <DataMember()>
        Public Property CreditReason As System.Guid
            Get
                Return _creditReason
            End Get
            Set(value As System.Guid)
                ' Object.Equals compares the boxed Guids by value, so assigning the same key again
                ' does nothing and never reaches the key guard.
                If Not Object.Equals(_creditReason, value) Then
                    ' The key may change only while tracking is off or the object is still Added;
                    ' an Unchanged, Modified or Deleted tracked row must keep the key it was
                    ' loaded with.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CreditReason' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _creditReason = value
                    OnPropertyChanged("CreditReason")
                End If
            End Set
        End Property
        Private _creditReason As System.Guid

        <DataMember()>
        Public Property CreditReasonDsc As String
            Get
                Return _creditReasonDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_creditReasonDsc, value) Then
                    ' The old value is handed to the tracker before it is overwritten, so the
                    ' tracker can keep the original; Nothing and "" differ here, so either one
                    ' replacing the other is recorded.
                    ChangeTracker.RecordOriginalValue("CreditReasonDsc", _creditReasonDsc)
                    _creditReasonDsc = value
                    OnPropertyChanged("CreditReasonDsc")
                End If
            End Set
        End Property
        Private _creditReasonDsc As String

        <DataMember()>
        Public Property Archive As Boolean
            Get
                Return _archive
            End Get
            Set(value As Boolean)
                If Not Object.Equals(_archive, value) Then
                    ' Same pattern as the description: original value first, then the new one,
                    ' then the state change in OnPropertyChanged.
                    ChangeTracker.RecordOriginalValue("Archive", _archive)
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As Boolean

#End Region

#Region "Navigation Properties"

        <DataMember()>
        Public Property tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)
            Get
                ' Created on first read with the fixup handler already attached, so the getter
                ' never returns Nothing and every item added to a collection made here is fixed
                ' up.
                If _tblDLCreditSubmissions Is Nothing Then
                    _tblDLCreditSubmissions = New TrackableCollection(Of tblDLCreditSubmission)
                    AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                End If
                Return _tblDLCreditSubmissions
            End Get
            Set(value As TrackableCollection(Of tblDLCreditSubmission))
                If Not Object.ReferenceEquals(_tblDLCreditSubmissions, value) Then
                    ' Replacing the whole collection is refused while tracking is on, because
                    ' swapping it would bypass the add and remove records made by the fixup
                    ' handler.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so items later
                    ' added to the discarded collection no longer change this object.
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        RemoveHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    _tblDLCreditSubmissions = value
                    If _tblDLCreditSubmissions IsNot Nothing Then
                        AddHandler _tblDLCreditSubmissions.CollectionChanged, AddressOf FixuptblDLCreditSubmissions
                    End If
                    ' Navigation changes raise PropertyChanged without marking the object
                    ' Modified.
                    OnNavigationPropertyChanged("tblDLCreditSubmissions")
                End If
            End Set
        End Property
        Private _tblDLCreditSubmissions As TrackableCollection(Of tblDLCreditSubmission)

        <DataMember()>
        Public Property tblJournalLines As TrackableCollection(Of tblJournalLine)
            Get
                ' Same lazy creation and handler wiring as tblDLCreditSubmissions.
                If _tblJournalLines Is Nothing Then
                    _tblJournalLines = New TrackableCollection(Of tblJournalLine)
                    AddHandler _tblJournalLines.CollectionChanged, AddressOf FixuptblJournalLines
                End If
                Return _tblJournalLines
            End Get
            Set(value As TrackableCollection(Of tblJournalLine))
                If Not Object.ReferenceEquals(_tblJournalLines, value) Then
                    ' Same rule as the other collections: no wholesale replacement while tracking
                    ' is on.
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

        <DataMember()>
        Public Property tblDLCredits As TrackableCollection(Of tblDLCredit)
            Get
                ' Same lazy creation and handler wiring as tblDLCreditSubmissions.
                If _tblDLCredits Is Nothing Then
                    _tblDLCredits = New TrackableCollection(Of tblDLCredit)
                    AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                End If
                Return _tblDLCredits
            End Get
            Set(value As TrackableCollection(Of tblDLCredit))
                If Not Object.ReferenceEquals(_tblDLCredits, value) Then
                    ' Same rule as the other collections: no wholesale replacement while tracking
                    ' is on.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblDLCredits IsNot Nothing Then
                        RemoveHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                    End If
                    _tblDLCredits = value
                    If _tblDLCredits IsNot Nothing Then
                        AddHandler _tblDLCredits.CollectionChanged, AddressOf FixuptblDLCredits
                    End If
                    OnNavigationPropertyChanged("tblDLCredits")
                End If
            End Set
        End Property
        Private _tblDLCredits As TrackableCollection(Of tblDLCredit)

#End Region

#Region "IRecord Card"

        ''' <summary>
        ''' The record card members expose the description and key under generic names;
        ''' RecordCardIDColumnName must stay equal to the key property's name "CreditReason".
        ''' </summary>
        Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
            Get
                Return Me.CreditReasonDsc
            End Get
        End Property

        Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
            Get
                Return Me.CreditReason
            End Get
        End Property

        Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
            Get
                Return "CreditReason"
            End Get
        End Property

        Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
            ' Goes through the Archive setter, so archiving is recorded and marks the object
            ' Modified like any other edit.
            Me.Archive = Archive
        End Sub

        Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
            Return Me.Archive
        End Function

#End Region

#Region "Object Specific Properties"

        Public Sub Delete() Implements IRecordCard.Delete
            ' If MarkAsDeleted moves the tracker to Deleted, HandleObjectStateChanging below
            ' empties the child collections.
            ObjectWithChangeTrackerExtensions.MarkAsDeleted(Me)
        End Sub

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the key field directly; the value is the same one the CreditReason property
            ' returns.
            Return Me._creditReason
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Credit Reason"
        End Function

        ''' <summary>
        ''' Get a list of the data-bound properties for this object
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Only the description and archive flag are listed; the key and the navigation
            ' collections are left out.
            Return New List(Of String) From {"CreditReasonDsc", "Archive"}
        End Function

        ''' <summary>
        ''' Determine parent entity type form a foreign key property name
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Every name falls to Case Else and yields Nothing, as no foreign key appears among
            ' this type's properties. A Nothing argument throws from ToLower before the Select is
            ' reached.
            Select Case ForeignKeyPropertyName.ToLower()
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Returns the plural form of the Entity Name used to describe new items
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' GetType gives the runtime type, and the cases compare it to exact types, so a
            ' subclass of a child type falls to Case Else and returns False. A Nothing entity
            ' throws here.
            Dim EntityType As Type = Entity.GetType()

            Select Case EntityType
                Case GetType(tblDLCreditSubmission)
                    ' Add receives the interface reference, which is converted to the element type
                    ' at run time; the type match above ensures the conversion succeeds. Adding
                    ' fires the fixup that sets the child's back-reference.
                    tblDLCreditSubmissions.Add(Entity)
                    Return True
                Case GetType(tblJournalLine)
                    tblJournalLines.Add(Entity)
                    Return True
                Case GetType(tblDLCredit)
                    tblDLCredits.Add(Entity)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType()

            Select Case EntityType
                Case GetType(tblDLCreditSubmission)
                    ' The result of Remove is ignored, so True is returned for a matching type
                    ' even when the item was not in the collection.
                    tblDLCreditSubmissions.Remove(Entity)
                    Return True
                Case GetType(tblJournalLine)
                    tblJournalLines.Remove(Entity)
                    Return True
                Case GetType(tblDLCredit)
                    tblDLCredits.Remove(Entity)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Clone is a round trip through DataContractSerializer, so the copy holds everything
            ' reachable through DataMember properties, including the child collections and the
            ' ChangeTracker. Deserializing the copy runs OnDeserializedMethod, which turns
            ' tracking on for it.
            Dim xmlSerializer = New Runtime.Serialization.DataContractSerializer(GetType(tblCreditReason))
            Using stream As MemoryStream = New MemoryStream
                xmlSerializer.WriteObject(stream, Me)
                ' The stream is rewound after writing; without this, ReadObject would start at the
                ' end and find nothing to read.
                stream.Position = 0
                Return CType(xmlSerializer.ReadObject(stream), tblCreditReason)
            End Using
        End Function

#End Region

#Region "ChangeTracking "

#Region "INotifyPropertyChanged Members"
        'We only generate these events for primitive properties and complex properties
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            'This might be the first modification, so we need to check
            '  and change the object status if needed
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ' The first edit turns an Unchanged object into Modified. Added and Deleted are
                ' kept, so a new row is still inserted and a deleted row still removed.
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        'We only generate events for navigation properties in this method
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is Private but implements INotifyPropertyChanged.PropertyChanged, so listeners
        ''' subscribe through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' Created on first access with the state-change handler attached; this is how
                ' setters called from the constructor get a tracker.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so state changes on a
                ' discarded tracker no longer clear this object's collections.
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
        ''' NonSerialized affects only formatter-based serialization; DataContract serialization
        ''' reads the tracker through the DataMember property above.
        ''' </summary>
        <NonSerialized>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a change to Deleted reacts; each Clear then runs through the collections'
            ' CollectionChanged and so through the fixup handlers.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As Runtime.Serialization.StreamingContext)
            ' Set before any member is read, so the fixup handlers ignore the collections while
            ' the serializer fills them; back-references then come from the serialized graph
            ' itself.
            IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As Runtime.Serialization.StreamingContext)
            IsDeserializing = False
            ' Tracking is switched on only after the whole object is read, so values loaded by the
            ' serializer are not recorded as edits.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()

            ' Each Clear goes through the collection's CollectionChanged, so whatever removed
            ' items it reports reach the fixup handlers below.
            Me.tblDLCreditSubmissions.Clear()
            Me.tblJournalLines.Clear()
            Me.tblDLCredits.Clear()
        End Sub

#End Region

#Region "Association Fixup"

        Private Sub FixuptblDLCreditSubmissions(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            ' Ignored during deserialization, when the graph already carries both ends of each
            ' link.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.NewItems
                    ' Points the added child back at this object, keeping both ends of the
                    ' association consistent.
                    item.tblCreditReason = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' A child added to a tracked parent is brought under tracking first, so
                        ' its own later edits are recorded too.
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCreditSubmission In e.OldItems
                    ' The back-reference is cleared only if it still points here, so a child that
                    ' was already moved to another credit reason keeps its new parent.
                    If ReferenceEquals(item.tblCreditReason, Me) Then
                        item.tblCreditReason = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditSubmissions", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblJournalLines(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            ' Same steps as FixuptblDLCreditSubmissions, for journal lines.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblJournalLine In e.NewItems
                    item.tblCreditReason = Me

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
                    ' The back-reference is cleared only if the line still points at this object.
                    If ReferenceEquals(item.tblCreditReason, Me) Then
                        item.tblCreditReason = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblJournalLines", item)
                    End If
                Next
            End If
        End Sub

        Private Sub FixuptblDLCredits(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            ' Same steps as FixuptblDLCreditSubmissions, for tblDLCredit items.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblDLCredit In e.NewItems
                    item.tblCreditReason = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If

                        ChangeTracker.RecordAdditionToCollectionProperties("tblDLCredits", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblDLCredit In e.OldItems
                    ' The back-reference is cleared only if the item still points at this object.
                    If ReferenceEquals(item.tblCreditReason, Me) Then
                        item.tblCreditReason = Nothing
                    End If

                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCredits", item)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
