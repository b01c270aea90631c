' Holds one activity type as a change-tracked entity keyed by a String code, with a description
' and a collection of activity groups. The groups collection is created lazily and wired to
' FixuptblActivityGroups, which sets each added group's back-reference to this type, starts
' tracking on new groups and records additions and removals with the tracker. The collection can
' be swapped only while tracking is off. Deserialization hooks suspend that fixup while the graph
' is rebuilt and turn tracking on afterwards, and a change to the Deleted state empties the groups
' collection.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.IO

Namespace Models

    ''' <summary>
    ''' IsReference:=True keeps shared objects and cycles intact through DataContractSerializer,
    ''' such as a group pointing back to its type. tblActivityGroup is the only related type
    ''' declared.
    ''' </summary>
    <Serializable()> _
    <DataContract(IsReference:=True)> _
    <KnownType(GetType(tblActivityGroup))> _
    Public Class tblActivityType
        Implements IObjectWithChangeTracker, INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' Returns Guid.Empty for every instance; the key here is the String ActivityType, which a
        ''' Guid cannot hold.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Guid.Empty
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Activity Type"
        End Function

        ''' <summary>
        ''' Only the description is listed; the key ActivityType is not.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim SelectionList As New List(Of String)
            SelectionList.Add("ActivityTypeDsc")
            Return SelectionList
        End Function

        ''' <summary>
        ''' This entity has no foreign keys, so every name falls to Case Else after ToLower and
        ''' gives Nothing; a Nothing argument throws NullReferenceException.
        ''' </summary>
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower

                Case Else
                    Return Nothing
            End Select
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' The = on GetType compares exact types, so only an object whose runtime type is
        ''' tblActivityGroup itself is added. The add goes through tblActivityGroups, so
        ''' FixuptblActivityGroups links the group back to this type.
        ''' </summary>
        Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

            Dim typeOfEntity = Entity.GetType()
            If typeOfEntity = GetType(Tortenix.DataObject.Models.tblActivityGroup) Then
                tblActivityGroups.Add(CType(Entity, tblActivityGroup))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Mirror of AddEntityToCollection: removing through the collection lets
        ''' FixuptblActivityGroups clear the group's back-reference. True is returned for a matching
        ''' type even if the group was not in the collection.
        ''' </summary>
        Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

            Dim typeOfEntity = Entity.GetType()
            If typeOfEntity = GetType(Tortenix.DataObject.Models.tblActivityGroup) Then
                tblActivityGroups.Remove(CType(Entity, tblActivityGroup))
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Round-trips through DataContractSerializer, so the copy brings along its groups
        ''' collection and the groups' own data members. OnDeserializedMethod leaves tracking
        ''' enabled on the copy.
        ''' </summary>
        Public Overloads Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer = New DataContractSerializer(GetType(tblActivityType))
            Using ms As New MemoryStream()
                serializer.WriteObject(ms, Me)
                ms.Position = 0
                Return CType(serializer.ReadObject(ms), tblActivityType)
            End Using
        End Function

        ''' <summary>
        ''' Key rule as in the other entities: once tracking is on, a different value throws unless
        ''' the state is Added, and the same value is ignored.
        ''' </summary>
        <DataMember()> _
        Public Property ActivityType As String
            Get
                Return _ActivityType
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_ActivityType, value) Then
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ActivityType' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _ActivityType = value
                    OnPropertyChanged("ActivityType")
                End If
            End Set
        End Property
        Private _ActivityType As String

        <DataMember()> _
        Public Property ActivityTypeDsc As String
            Get
                Return _ActivityTypeDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_ActivityTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityTypeDsc", _ActivityTypeDsc)
                    _ActivityTypeDsc = value
                    OnPropertyChanged("ActivityTypeDsc")
                End If
            End Set
        End Property
        Private _ActivityTypeDsc As String

        #End Region
        #Region "Navigation Properties"

        ''' <summary>
        ''' The first read creates the collection and attaches FixuptblActivityGroups, so the
        ''' property never returns Nothing.
        ''' </summary>
        <DataMember()> _
        Public Property tblActivityGroups As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityGroup)
            Get
                If _tblActivityGroups Is Nothing Then
                    _tblActivityGroups = New TrackableCollection(Of Tortenix.DataObject.Models.tblActivityGroup)
                    AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                End If
                Return _tblActivityGroups
            End Get
            Set(value As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityGroup))
                ' Replacing the collection is allowed only with tracking off; otherwise it throws
                ' InvalidOperationException. The handler moves from the old collection to the new
                ' one. Groups already inside the new collection are not fixed up, since only later
                ' CollectionChanged events reach FixuptblActivityGroups.
                If Not ReferenceEquals(_tblActivityGroups, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    If _tblActivityGroups IsNot Nothing Then
                        RemoveHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                    End If
                    _tblActivityGroups = value
                    If _tblActivityGroups IsNot Nothing Then
                        AddHandler _tblActivityGroups.CollectionChanged, AddressOf FixuptblActivityGroups
                    End If
                    OnNavigationPropertyChanged("tblActivityGroups")
                End If
            End Set
        End Property
        Private _tblActivityGroups As TrackableCollection(Of Tortenix.DataObject.Models.tblActivityGroup)

        #End Region
        #Region "Property Changed"

        ''' <summary>
        ''' Sets any state other than Added or Deleted to Modified, whether or not tracking is on,
        ''' then raises PropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises the event without changing the tracker state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        #End Region
        #Region "ChangeTracking"

        ''' <summary>
        ''' Lazily created on read, with HandleObjectStateChanging moved to whichever tracker is
        ''' assigned; Nothing leaves the field empty until the next read.
        ''' </summary>
        <DataMember()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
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

        ''' <summary>
        ''' On a change to Deleted, the groups collection is emptied; any detaching of groups
        ''' follows from the events the collection raises.
        ''' </summary>
        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' True only while the serializer is rebuilding this object; FixuptblActivityGroups returns
        ''' early while it is set.
        ''' </summary>
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Ends the deserializing window and switches tracking on for the restored entity.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Clears through the property, which creates an empty collection first if none exists.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblActivityGroups.Clear()
        End Sub

        #End Region
        #Region "Association Fixup"

        ''' <summary>
        ''' Handles each CollectionChanged raised by tblActivityGroups and is ignored during
        ''' deserialization, so restored groups are not recorded as new additions.
        ''' </summary>
        Private Sub FixuptblActivityGroups(sender As Object, e As NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            ' Each new group gets this type as its back-reference. With tracking on, an untracked
            ' group starts tracking and the addition is recorded under the name tblActivityGroups.
            If e.NewItems IsNot Nothing Then
                For Each item As tblActivityGroup In e.NewItems
                    item.tblActivityType = Me

                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblActivityGroups", item)
                    End If
                Next
            End If

            ' A removed group's back-reference is cleared only while it still points to this type,
            ' so a group already moved to another type keeps its new link. The removal is recorded
            ' whenever tracking is on.
            If e.OldItems IsNot Nothing Then
                For Each item As tblActivityGroup In e.OldItems
                    If ReferenceEquals(item.tblActivityType, Me) Then
                        item.tblActivityType = Nothing
                    End If
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityGroups", item)
                    End If
                Next
            End If
        End Sub

        #End Region
    End Class
End Namespace
