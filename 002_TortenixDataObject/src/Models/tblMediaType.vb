' Defines a self-tracking entity for a media type keyed by a byte code, with a description and a
' one-to-many collection of tblMedia children. Scalar setters check equality, guard the key or
' record the old value, and then call OnPropertyChanged to mark the tracker Modified. The
' tblMedias collection is created on first read with FixuptblMedias attached to its
' CollectionChanged event. That handler sets each child's tblMediaType back-reference and records
' additions and removals while tracking is enabled. AddEntityToCollection and
' RemoveEntityFromCollection route tblMedia entities through that collection, and deleting the
' entity clears it.
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Models

    ''' <summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <Serializable(), DataContract(IsReference:=True), KnownType(GetType(tblMedia))>
    Public Class tblMediaType
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

        Private _mediaType As Byte

        ''' <summary>
        ''' There are no comments for MediaType in the schema.
        ''' </summary>
        <DataMember()>
        Public Property MediaType As Byte
            Get
                Return _mediaType
            End Get
            Set(value As Byte)
                ' An equal value returns early, so re-assigning the same code never triggers the
                ' key check.
                If Not Object.Equals(_mediaType, value) Then
                    ' Once tracking is on, only an Added media type may change its code; for a
                    ' tracked one in the Modified state, changing 1 to 2 throws here.
                    If (ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added) Then
                        Throw New InvalidOperationException("The property 'MediaType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _mediaType = value
                    OnPropertyChanged("MediaType")
                End If
            End Set
        End Property

        Private _mediaTypeDsc As String

        ''' <summary>
        ''' There are no comments for MediaTypeDsc in the schema.
        ''' </summary>
        <DataMember()>
        Public Property MediaTypeDsc As String
            Get
                Return _mediaTypeDsc
            End Get
            Set(value As String)
                If Not Object.Equals(_mediaTypeDsc, value) Then
                    ' The description's previous value is recorded before the overwrite, so the
                    ' tracker sees the value as it was before this edit.
                    ChangeTracker.RecordOriginalValue("MediaTypeDsc", _mediaTypeDsc)
                    _mediaTypeDsc = value
                    OnPropertyChanged("MediaTypeDsc")
                End If
            End Set
        End Property

#End Region

        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' The byte key is not a Guid, so Guid.Empty is returned for every media type.
            Return Guid.Empty
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Media Type"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties

            Dim propList As New List(Of String)

            ' Only the description is listed; the key MediaType is excluded because it is locked
            ' once tracked.
            propList.Add("MediaTypeDsc")

            Return propList

        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

            ' A Nothing name raises at ToLower; every other name falls through and yields Nothing,
            ' since this entity holds no foreign keys.
            Select Case ForeignKeyPropertyName.ToLower
                Case Else
                    ' Do nothing

            End Select

            Return Nothing

        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            ' Returns an empty name for this entity.
            Return ""
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim entType As Type = Entity.GetType

            ' The test uses exact type equality, so an instance of a subclass of tblMedia is not
            ' added and the method returns False.
            If entType = GetType(tblMedia) Then
                ' Adding through tblMedias raises CollectionChanged, so FixuptblMedias sets the
                ' child's back-reference and records the addition.
                tblMedias.Add(CType(Entity, tblMedia))
                Return True
            End If

            Return False

        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim entType As Type = Entity.GetType

            If entType = GetType(tblMedia) Then
                ' Removal also goes through the collection so FixuptblMedias can detach the child
                ' and record the removal; True is returned even if the item was not in the
                ' collection.
                tblMedias.Remove(CType(Entity, tblMedia))
                Return True
            End If

            Return False

        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The round trip copies the tblMedias children along with this entity, because the
            ' collection is a DataMember; IsReference keeps their back-references pointing at the
            ' copy.
            Dim serializer As New DataContractSerializer(GetType(tblMediaType))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                stream.Position = 0
                Return CType(serializer.ReadObject(stream), tblMediaType)
            End Using
        End Function

#Region "Navigation Properties"

        Private _tblMedias As TrackableCollection(Of tblMedia)

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblMedias As TrackableCollection(Of tblMedia)
            Get
                ' Lazy creation means the handler is attached before any child can be added, so no
                ' addition escapes the fixup.
                If _tblMedias Is Nothing Then
                    _tblMedias = New TrackableCollection(Of tblMedia)
                    AddHandler _tblMedias.CollectionChanged, AddressOf FixuptblMedias
                End If
                Return _tblMedias
            End Get
            Set(value As TrackableCollection(Of tblMedia))
                ' Assigning the instance already held is a no-op, even with tracking on.
                If Not Object.ReferenceEquals(_tblMedias, value) Then
                    ' Swapping the whole collection is allowed only while tracking is off, such as
                    ' during deserialization or before StartTracking, so no recorded additions or
                    ' removals are bypassed.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer change these children.
                    If _tblMedias IsNot Nothing Then
                        RemoveHandler _tblMedias.CollectionChanged, AddressOf FixuptblMedias
                    End If
                    _tblMedias = value
                    If _tblMedias IsNot Nothing Then
                        AddHandler _tblMedias.CollectionChanged, AddressOf FixuptblMedias
                    End If
                    ' Navigation changes raise PropertyChanged without changing the tracker state.
                    OnNavigationPropertyChanged("tblMedias")
                End If
            End Set
        End Property

#End Region

#Region "INotifyPropertyChanged"

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            ' Added and Deleted are preserved so inserts and deletes stay as such; other states
            ' become Modified.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "ChangeTracking"

#Disable Warning BC42105

        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' Made this property public to support Self Tracking Entity, 
        ''' and this property should not be used as a public API
        ''' </summary>

        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                If _changeTracker IsNot Nothing Then
                    ' Detaching from the old tracker stops it from clearing this entity's children
                    ' after it has been replaced.
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If _changeTracker IsNot Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

#Enable Warning BC42105

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted triggers ClearNavigationProperties, which empties
            ' tblMedias.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Property to determine if this object is deserializing. Inteneded use is for 
        ''' custom property change logic to not execute while deserializing.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property

        <System.Runtime.Serialization.OnDeserializing()>
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        <System.Runtime.Serialization.OnDeserialized()>
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ' Deserialized instances and Clone results come back tracked, so the collection can no
            ' longer be replaced and the key can no longer be edited.
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Emptying through the property keeps the collection instance and its
            ' CollectionChanged handler.
            tblMedias.Clear()
        End Sub

        ' This method is called by the Set accessor of each navigation property.
        ' This method keeps the opposite end of a bi-directional relationship in sync.
        Private Sub FixuptblMedias(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' This runs as the CollectionChanged handler; while the graph is being rebuilt,
            ' children already carry their back-references, so no fixup or recording happens.
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each newMedia As tblMedia In e.NewItems
                    ' Each added child is pointed back at this media type, keeping both ends of
                    ' the relationship in step.
                    newMedia.tblMediaType = Me
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ' An untracked child is started before the addition is recorded, so later
                        ' edits on it are tracked as well.
                        If Not newMedia.ChangeTracker.ChangeTrackingEnabled Then
                            newMedia.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblMedias", newMedia)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each oldMedia As tblMedia In e.OldItems
                    ' The back-reference is cleared only while it still points here, so a child
                    ' already moved to another media type keeps its new parent.
                    If ReferenceEquals(oldMedia.tblMediaType, Me) Then
                        oldMedia.tblMediaType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblMedias", oldMedia)
                    End If
                Next
            End If
        End Sub

#End Region

    End Class

End Namespace
