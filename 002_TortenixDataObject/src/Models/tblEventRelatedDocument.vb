' A self-tracking entity that links one event to one document by their Guid keys, serialized by
' data contract and reporting edits through an ObjectChangeTracker. Setting EventID or DocumentID
' detaches a loaded tblEvent or tblDocument whose key no longer matches. Setting a navigation
' property runs a fixup that keeps the other side's tblEventRelatedDocuments collection in step,
' copies that object's key into the matching ID property and records the earlier reference as an
' original value. A tracker change to Deleted clears both navigation properties. While
' deserializing, the fixups and the reference clearing are skipped, and tracking is switched on
' once deserialization completes.
Imports System.Collections.Generic
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Newtonsoft.Json


Namespace Models
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblDocument))> _
    <KnownType(GetType(tblEvent))> _
    Public Class tblEventRelatedDocument
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
#Region "Primitive Properties"
        ''' <summary>
        ''' EventRelatedDocument is the entity key, and EntityKey returns it. Once tracking is on
        ''' and the state is not Added, changing it throws, so assign it before StartTracking or
        ''' while the entity is Added.
        ''' </summary>
        <DataMember()> _
        Public Property EventRelatedDocument As Guid
            Get
                Return _eventRelatedDocument
            End Get
            Set(value As Guid)
                ' Object.Equals compares the boxed Guids by value, so reassigning the same Guid
                ' records nothing and raises no event.
                If Not Object.Equals(_eventRelatedDocument, value) Then
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property '" + "EventRelatedDocument" + "' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _eventRelatedDocument = value
                    OnPropertyChanged("EventRelatedDocument")
                End If
            End Set
        End Property
        Private _eventRelatedDocument As Guid
        <DataMember()> _
        Public Property EventID As Guid
            Get
                Return _eventID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_eventID, value) Then
                    ' The old value is recorded under the property name before the field is
                    ' overwritten, so the tracker sees the value as it was before this edit.
                    ChangeTracker.RecordOriginalValue("EventID", _eventID)
                    ' This is skipped during deserialization so incoming key values cannot clear
                    ' references being restored. Otherwise, if tblEvent.EventID is A and EventID
                    ' is set to B, tblEvent becomes Nothing, and FixuptblEvent removes this row
                    ' from A's collection.
                    If Not IsDeserializing Then
                        If Me.tblEvent IsNot Nothing AndAlso Not Object.Equals(Me.tblEvent.EventID, value) Then
                            Me.tblEvent = Nothing
                        End If
                    End If
                    _eventID = value
                    OnPropertyChanged("EventID")
                End If
            End Set
        End Property
        Private _eventID As Guid
        <DataMember()> _
        Public Property DocumentID As Guid
            Get
                Return _documentID
            End Get
            Set(value As Guid)
                If Not Object.Equals(_documentID, value) Then
                    ChangeTracker.RecordOriginalValue("DocumentID", _documentID)
                    If Not IsDeserializing Then
                        ' This applies the same rule to the document: a loaded tblDocument with a
                        ' different DocumentID is detached through its setter.
                        If Me.tblDocument IsNot Nothing AndAlso Not Object.Equals(Me.tblDocument.DocumentID, value) Then
                            Me.tblDocument = Nothing
                        End If
                    End If
                    _documentID = value
                    OnPropertyChanged("DocumentID")
                End If
            End Set
        End Property
        Private _documentID As Guid
#End Region
#Region "Navigation Properties"
        <DataMember()> _
        Public Property tblDocument As tblDocument
            Get
                Return _tblDocument
            End Get
            Set(value As tblDocument)
                ' The comparison is by reference, so assigning the instance already held does
                ' nothing.
                If Not Object.ReferenceEquals(_tblDocument, value) Then
                    Dim previousValue As tblDocument = _tblDocument
                    _tblDocument = value
                    ' Fixup runs after the field is set, so it sees both the old reference
                    ' (previousValue) and the new one (Me.tblDocument).
                    FixuptblDocument(previousValue)
                    ' A navigation change raises PropertyChanged without moving to Modified
                    ' itself. The DocumentID write inside the fixup does that when the key
                    ' actually differs.
                    OnNavigationPropertyChanged("tblDocument")
                End If
            End Set
        End Property
        Private _tblDocument As tblDocument
        <DataMember()> _
        Public Property tblEvent As tblEvent
            Get
                Return _tblEvent
            End Get
            Set(value As tblEvent)
                If Not Object.ReferenceEquals(_tblEvent, value) Then
                    Dim previousValue As tblEvent = _tblEvent
                    _tblEvent = value
                    FixuptblEvent(previousValue)
                    OnNavigationPropertyChanged("tblEvent")
                End If
            End Set
        End Property
        Private _tblEvent As tblEvent
#End Region
#Region "Change Tracking"
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are left as they are, and any other state, for example Unchanged,
            ' becomes Modified.
            If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
                Me.ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' The event is Private but bound to the interface member, so handlers attach through an
        ''' INotifyPropertyChanged reference.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first read, so reading ChangeTracker never returns
                ' Nothing, and the new tracker gets this entity's state handler.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is moved from the old tracker to the new one, so a replaced tracker
                ' no longer clears this entity's references. Assigning Nothing leaves no handler
                ' until the getter creates a fresh tracker.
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
        ''' NonSerialized affects only formatters that serialize fields. The DataMember on
        ''' ChangeTracker carries the tracker under data-contract serialization.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only the move to Deleted is acted on. Clearing the references runs both fixups,
            ' which take this row out of the event's and the document's collections.
            If (e.NewState = ObjectState.Deleted) Then
                ClearNavigationProperties()
            End If
        End Sub
#End Region
#Region "Serialization"
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean
        <System.Runtime.Serialization.OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            ' The serializer calls this before member values are assigned, so the setters and
            ' fixups see IsDeserializing as True throughout.
            IsDeserializing = True
        End Sub
        <System.Runtime.Serialization.OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Every deserialized instance, including each Clone result, comes out with tracking
            ' enabled.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub
#End Region
#Region "ChangeTracking Proxy/Shortcut Methods"
        ''' <summary>
        ''' Both assignments go through the setters, so each fixup runs and the previous parents'
        ''' collections are updated.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            Me.tblDocument = Nothing
            Me.tblEvent = Nothing
        End Sub
#End Region
#Region "Association Fixup"

        Private Sub FixuptblDocument(previousValue As tblDocument)
            ' While deserializing, collections and keys arrive from the serialized data, so no
            ' collection or key is adjusted here.
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblEventRelatedDocuments.Contains(Me) Then
                previousValue.tblEventRelatedDocuments.Remove(Me)
            End If
            If Me.tblDocument IsNot Nothing Then
                If (Not Me.tblDocument.tblEventRelatedDocuments.Contains(Me)) Then
                    Me.tblDocument.tblEventRelatedDocuments.Add(Me)
                End If
                ' This goes through the DocumentID setter, which records the old ID and marks
                ' Modified if it differs. Its detach check then finds matching keys, so the new
                ' reference is kept.
                Me.DocumentID = Me.tblDocument.DocumentID
            End If
            If (ChangeTracker.ChangeTrackingEnabled) Then
                ' Setting document X to Y and then back to X finds X stored as the original, so
                ' the entry is removed and no navigation change remains recorded.
                If ChangeTracker.OriginalValues.ContainsKey("tblDocument") AndAlso ChangeTracker.OriginalValues("tblDocument") Is Me.tblDocument Then
                    ChangeTracker.OriginalValues.Remove("tblDocument")
                Else
                    ChangeTracker.RecordOriginalValue("tblDocument", previousValue)
                End If
                ' A newly attached document that is not yet tracked has StartTracking called, so
                ' its own later edits are recorded.
                If Me.tblDocument IsNot Nothing AndAlso Not Me.tblDocument.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblDocument.StartTracking()
                End If
            End If
        End Sub
        ''' <summary>
        ''' This mirrors FixuptblDocument for the event side, updating the event's collection,
        ''' EventID and the original value stored under "tblEvent".
        ''' </summary>
        Private Sub FixuptblEvent(previousValue As tblEvent)
            If IsDeserializing Then
                Return
            End If
            If previousValue IsNot Nothing AndAlso previousValue.tblEventRelatedDocuments.Contains(Me) Then
                previousValue.tblEventRelatedDocuments.Remove(Me)
            End If
            If Me.tblEvent IsNot Nothing Then
                If (Not Me.tblEvent.tblEventRelatedDocuments.Contains(Me)) Then
                    Me.tblEvent.tblEventRelatedDocuments.Add(Me)
                End If
                Me.EventID = Me.tblEvent.EventID
            End If
            If (ChangeTracker.ChangeTrackingEnabled) Then
                If ChangeTracker.OriginalValues.ContainsKey("tblEvent") AndAlso ChangeTracker.OriginalValues("tblEvent") Is Me.tblEvent Then
                    ChangeTracker.OriginalValues.Remove("tblEvent")
                Else
                    ChangeTracker.RecordOriginalValue("tblEvent", previousValue)
                End If
                If Me.tblEvent IsNot Nothing AndAlso Not Me.tblEvent.ChangeTracker.ChangeTrackingEnabled Then
                    Me.tblEvent.StartTracking()
                End If
            End If
        End Sub

#End Region

#Region "Tortenix Specific"

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _eventRelatedDocument
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Event Related Document"
        End Function

        ''' <summary>
        ''' Only the two foreign-key properties are listed, not the key or the navigation
        ''' properties. A new list is built on each call.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim Result As New List(Of String)
            With Result
                .Add("EventID")
                .Add("DocumentID")
            End With
            Return Result
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' The match is case-insensitive through ToLower, so "EventID" becomes "eventid" and
            ' returns GetType(tblEvent). An unknown name returns Nothing, and a Nothing argument
            ' throws on ToLower.
            Select Case ForeignKeyPropertyName.ToLower
                Case "documentid"
                    Return GetType(tblDocument)
                Case "eventid"
                    Return GetType(tblEvent)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblEventRelatedDocuments"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim EntityType As Type = Entity.GetType

            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim EntityType As Type = Entity.GetType

            Return False

        End Function

        ''' <summary>
        ''' The copy is deep, made by a write-then-read round trip. Because the navigation
        ''' properties are data members, the linked event and document graph is copied as well, with
        ''' IsReference preserving shared instances. OnDeserializedMethod turns tracking on in the
        ''' copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone

            Dim dcs As New System.Runtime.Serialization.DataContractSerializer(GetType(tblEventRelatedDocument))
            Using ms As New System.IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ' The stream is rewound to the start so ReadObject reads what WriteObject just
                ' wrote.
                ms.Position = 0
                Return DirectCast(dcs.ReadObject(ms), tblEventRelatedDocument)
            End Using

        End Function

#End Region

    End Class
End Namespace
