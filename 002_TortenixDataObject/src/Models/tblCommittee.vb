' Represents a committee record as a self-tracking entity. Scalar setters hand old values to the
' ObjectChangeTracker and go through OnPropertyChanged. Navigation setters and collection events
' run Fixup methods that keep both ends of the school, meeting and member relationships
' consistent, including the SchoolID key. Once tracking is enabled, those Fixup methods also
' record original values and collection additions or removals. An IsDeserializing flag, set by the
' serialization callbacks, suppresses the fixups while a graph is being rebuilt, and tracking is
' switched on afterwards. The IRecordCard members give generic callers the key, description,
' archive flag, deletion, cloning and child-collection editing.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

Namespace Models
''' <summary>
''' IsReference preserves shared and circular references, such as committee to school and back, when
''' the object is serialized. The KnownType entries let the DataContractSerializer handle the
''' related entity types found in the graph.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblSchool))> _
<KnownType(GetType(tblCommitteeMeeting))> _
<KnownType(GetType(tblCommitteeMember))> _
Public Class tblCommittee
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property CommitteeID() As Guid
        Get
            Return _committeeID
        End Get
        Set
            If not Object.Equals(_committeeID, Value)
                ' A key may only change while tracking is off or the entity is still Added. For a
                ' tracked committee in any other state, a different Guid throws, while assigning
                ' the current value is a no-op because of the equality check above.
                If not ChangeTracker.ChangeTrackingEnabled OrElse ChangeTracker.State = ObjectState.Added
                    Me._committeeID = Value
                    OnPropertyChanged("CommitteeID")
                Else
                    Throw New InvalidOperationException("The property 'CommitteeID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
            End If
        End Set
    End Property
    Private _committeeID As Guid

    <DataMember()> _
    Public Property CommitteeDsc() As String
        Get
            Return _committeeDsc
        End Get
        Set
            If not Object.Equals(_committeeDsc, Value)
                ' The previous description is passed to the tracker before it is overwritten, so
                ' the tracker receives the pre-change value. The equality check keeps an identical
                ' assignment from recording anything or marking the entity Modified.
                ChangeTracker.RecordOriginalValue("CommitteeDsc", _committeeDsc)
                Me._committeeDsc = Value
                OnPropertyChanged("CommitteeDsc")
            End If
        End Set
    End Property
    Private _committeeDsc As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set
            If not Object.Equals(_archive, Value)
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                Me._archive = Value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    <DataMember()> _
    Public Property SchoolID() As Global.System.Nullable(Of System.Guid)
        Get
            Return _schoolID
        End Get
        Set
            If Not Object.Equals(_schoolID, value)
                ChangeTracker.RecordOriginalValue("SchoolID", _schoolID)
                ' Outside deserialization, a loaded school whose key disagrees with the new value
                ' is detached. Example: the school's SchoolID is A and SchoolID is set to B.
                ' Clearing tblSchool runs FixuptblSchool, which itself sets SchoolID to Nothing.
                ' Control then returns here and the assignment below stores B, so the final key is
                ' B with no school reference.
                If not IsDeserializing
                    If Me.tblSchool IsNot Nothing AndAlso not Object.Equals(Me.tblSchool.SchoolID,value)
                        Me.tblSchool = Nothing
                    End If
                End If
                Me._schoolID = Value
                OnPropertyChanged("SchoolID")
            End if
        End Set
    End Property
    Private _schoolID As Global.System.Nullable(Of System.Guid)

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblSchool() As tblSchool
        Get
            Return _tblSchool
        End Get
        Set
            ' References are compared, not values, so assigning the same school instance does
            ' nothing. The new value is stored before FixuptblSchool runs, so the fixup sees the
            ' current school and receives the old one as previousValue.
            If Not Object.ReferenceEquals(_tblSchool, value)
                Dim previousValue As tblSchool = _tblSchool
                _tblSchool = value
                FixuptblSchool(previousValue)
                OnNavigationPropertyChanged("tblSchool")
            End If
        End Set
    End Property
    Private _tblSchool As tblSchool

    <DataMember()> _
    Public Property tblCommitteeMeetings() As TrackableCollection(Of tblCommitteeMeeting)
        Get
            ' The collection is created lazily with the fixup handler attached, so callers never
            ' get Nothing and every add or remove reaches FixuptblCommitteeMeetings.
            If _tblCommitteeMeetings Is Nothing Then
                _tblCommitteeMeetings = New TrackableCollection(Of tblCommitteeMeeting)()
                AddHandler _tblCommitteeMeetings.CollectionChanged, AddressOf FixuptblCommitteeMeetings
            End If
            Return _tblCommitteeMeetings
        End Get
        Set
            If Not Object.ReferenceEquals(_tblCommitteeMeetings, value) Then
                ' Replacing the whole collection is only allowed while tracking is off, because
                ' the swap raises no collection events. No additions or removals would be recorded
                ' for the items involved.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
            
                ' The handler moves from the old collection to the new one, so edits to the
                ' discarded collection no longer affect this committee. Items already in the new
                ' collection are not fixed up by the assignment.
                If _tblCommitteeMeetings IsNot Nothing Then
                    RemoveHandler _tblCommitteeMeetings.CollectionChanged, AddressOf FixuptblCommitteeMeetings
                End If
                _tblCommitteeMeetings = value
                If _tblCommitteeMeetings IsNot Nothing Then
                    AddHandler _tblCommitteeMeetings.CollectionChanged, AddressOf FixuptblCommitteeMeetings
                End If
                OnNavigationPropertyChanged("tblCommitteeMeetings")
            End If
        End Set
    End Property
    Private _tblCommitteeMeetings As TrackableCollection(Of tblCommitteeMeeting)

    <DataMember()> _
    Public Property tblCommitteeMembers() As TrackableCollection(Of tblCommitteeMember)
        Get
            ' This uses the same lazy creation and handler wiring as tblCommitteeMeetings, routing
            ' member changes to FixuptblCommitteeMembers.
            If _tblCommitteeMembers Is Nothing Then
                _tblCommitteeMembers = New TrackableCollection(Of tblCommitteeMember)()
                AddHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
            End If
            Return _tblCommitteeMembers
        End Get
        Set
            If Not Object.ReferenceEquals(_tblCommitteeMembers, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
            
                If _tblCommitteeMembers IsNot Nothing Then
                    RemoveHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
                End If
                _tblCommitteeMembers = value
                If _tblCommitteeMembers IsNot Nothing Then
                    AddHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
                End If
                OnNavigationPropertyChanged("tblCommitteeMembers")
            End If
        End Set
    End Property
    Private _tblCommitteeMembers As TrackableCollection(Of tblCommitteeMember)

    #End Region

    #Region "IRecordCard IMPLEMENTATION"
    ''' <summary>
    ''' RecordCardDsc and RecordCardID surface the description and key under the IRecordCard names
    ''' used by generic callers.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return CommitteeDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return CommitteeID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Committee"
        End Get
    End Property

    Public Sub SetArchive(Archive as boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive 
	End Sub

    Public Function GetArchive() as Boolean Implements IRecordCard.GetArchive
        Return Archive
	End Function

    ''' <summary>
    ''' Deletion goes through MarkAsDeleted. If that moves the tracker to Deleted,
    ''' HandleObjectStateChanging clears the navigation properties.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()	
	End Sub

    ''' <summary>
    ''' Reads the backing field directly, giving the same value as RecordCardID.
    ''' </summary>
    Public Function EntityKey as System.Guid Implements IRecordCard.EntityKey
        Return _committeeID
	End Function

    Public Function GetRecordKey() as String Implements IRecordCard.GetRecordKey
        Return "Committee"	
	End Function

    ''' <summary>
    ''' Lists the editable scalar columns; the key CommitteeID is not among them.
    ''' </summary>
    Public Function GetDataboundProperties() as System.Collections.Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim m_list as New System.Collections.Generic.List(Of String)
        with m_list
            .ADD ("CommitteeDsc")
            .ADD ("Archive")
            .ADD ("SchoolID")
        End With 
        
        Return m_list 
	End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName as String) as System.Type Implements IRecordCard.GetParentEntityType
         ' Lower-casing makes the match case-insensitive, so "SchoolID" and "schoolid" both map to
         ' tblSchool and any other name returns Nothing. A Nothing argument throws on ToLower.
         Dim m_FKPropertyName as String = ForeignKeyPropertyName.ToLower

        if m_FKPropertyName = "schoolid"
            Return GetType(tblSchool)
        End If
        
        Return Nothing
	End Function

    Public Function PluralEntityName() as String Implements IRecordCard.PluralEntityName
        Return "tblCommittees"
	End Function
 
    Public Function AddEntityToCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IRecordCard.AddEntityToCollection
        ' Matching uses exact runtime type identity, so a subclass of a child type falls through.
        ' Unsupported types return False without touching either collection. Adding goes through
        ' the collection so the fixup sets the child's back-reference.
        Dim m_EntityType as System.Type = Entity.GetType()
        
        if (m_EntityType is GetType(tblCommitteeMeeting)) then
            Me.tblCommitteeMeetings.Add(CType(Entity,tblCommitteeMeeting))
            Return true
        End if 
        
        if (m_EntityType is GetType(tblCommitteeMember)) then
            Me.tblCommitteeMembers.Add(CType(Entity,tblCommitteeMember))
            Return true
        End If 

            return False
    End Function

    Public Function RemoveEntityFromCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IRecordCard.RemoveEntityFromCollection
        ' Removal mirrors AddEntityToCollection and lets the collection's change event drive the
        ' fixup. True is returned for a matching type even when the entity was not in the
        ' collection, since Remove's result is not checked.
        Dim m_EntityType as System.Type = Entity.GetType()
        
        if (m_EntityType is GetType(tblCommitteeMeeting)) then
            Me.tblCommitteeMeetings.Remove(CType(Entity,tblCommitteeMeeting))
            Return true
        End if 
        
        if (m_EntityType is GetType(tblCommitteeMember)) then
            Me.tblCommitteeMembers.Remove(CType(Entity,tblCommitteeMember))
            Return true
        End If 

            return False
    End Function  

    Public Function Clone() as IObjectWithChangeTracker Implements IRecordCard.Clone
        ' Deep copy by a DataContract round-trip through a memory stream. The reachable graph,
        ' including school, meetings, members and the ChangeTracker data member, is written and
        ' read back. OnDeserializedMethod then leaves the copy with tracking enabled.
        Dim K As New System.Runtime.Serialization.DataContractSerializer(GetType(tblCommittee)) 
        Using mStream As new System.IO.MemoryStream()
            K.WriteObject(mstream,Me)
            ' Rewinds the stream so ReadObject starts at the first byte written.
            mStream.Position = 0
            Return CType(K.ReadObject(mStream), tblCommittee)
        End Using
    End Function
    #End Region

    #Region "IObjectWithChangeTracker IMPLEMENTATION"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted states are preserved; any other state, such as Unchanged, becomes
        ' Modified before listeners are notified.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Navigation changes only notify and never mark the entity Modified themselves, leaving
    ''' relationship tracking to the fixup methods.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so handlers can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access, so every setter can rely on one existing.
            ' The state-changing handler is attached at the same time.
            if _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
               
            ' Assigning a tracker moves the ObjectStateChanging handler, so only the current
            ' tracker can trigger ClearNavigationProperties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = Value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    Private Sub HandleObjectStateChanging(sender as Object, e as ObjectStateChangingEventArgs) 
        ' Entering Deleted detaches the committee from its school and empties both child
        ' collections.
        If e.NewState = ObjectState.Deleted
            ClearNavigationProperties
        End If
    End Sub
    #End Region

    #Region "Private Methods"
    Public Sub New
        ' A fresh Guid becomes the key, and the description starts as an empty string instead of
        ' Nothing.
        Me.CommitteeID = Guid.NewGuid
        Me.CommitteeDsc = ""
    End Sub
	
    Protected Property IsDeserializing() as Boolean 
        Get
            Return _isDeserializing
        End Get
        Private Set
            _isDeserializing = Value
        End Set
    End Property

    Private _isDeserializing as Boolean

    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context as StreamingContext)
        ' While this flag is true, the Fixup methods and the SchoolID setter's navigation check
        ' are skipped. Members arriving during deserialization therefore cannot clear references
        ' or re-add the committee to collections.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context as StreamingContext)
        ' Once the graph is complete, fixups resume and tracking is switched on, so later edits to
        ' a deserialized or cloned committee are recorded.
        IsDeserializing = false
        ChangeTracker.ChangeTrackingEnabled = true
    End Sub 

    Protected Overridable Sub ClearNavigationProperties()
        ' Setting tblSchool to Nothing runs FixuptblSchool, which also removes this committee from
        ' the school's collection and nulls SchoolID.
        Me.tblSchool = Nothing
        Me.tblCommitteeMeetings.Clear()
        Me.tblCommitteeMembers.Clear()
    End Sub

    ''' <summary>
    ''' SkipKeys lets a caller detach the school without nulling SchoolID; the tblSchool setter
    ''' passes the default, so clearing the school there also clears the key.
    ''' </summary>
    Private Sub FixuptblSchool(previousValue as tblSchool, Optional SkipKeys as Boolean = false)
        If IsDeserializing Then
            return
        end if
        
        ' Removes this committee from the old school's collection before adding it to the new one
        ' if absent. The new school's key is then copied into SchoolID so key and reference agree.
        If previousValue IsNot Nothing AndAlso previousValue.tblCommittees.Contains(Me)
            previousValue.tblCommittees.Remove(Me)
        End If
         
        If Me.tblSchool IsNot Nothing
            If Not Me.tblSchool.tblCommittees.Contains(Me)
                Me.tblSchool.tblCommittees.Add(Me)
            End If
            SchoolID = Me.tblSchool.SchoolID
        ElseIf Not SkipKeys
            SchoolID = CType(Nothing, Global.System.Nullable(Of System.Guid))
        End If

        If ChangeTracker.ChangeTrackingEnabled
            ' If the recorded original school is the one now assigned, the change has been undone
            ' and the entry is dropped; otherwise the previous school is recorded. Example: moving
            ' from school A to B records A, and setting A again removes that entry.
            If ChangeTracker.OriginalValues.ContainsKey("tblSchool") AndAlso (ChangeTracker.OriginalValues("tblSchool") Is Me.tblSchool)
                ChangeTracker.OriginalValues.Remove("tblSchool")
            Else
                ChangeTracker.RecordOriginalValue("tblSchool", previousValue)
            End If
            ' A newly attached school that is not yet tracked is started on tracking as well.
            If Me.tblSchool IsNot Nothing AndAlso Not Me.tblSchool.ChangeTracker.ChangeTrackingEnabled
                Me.tblSchool.StartTracking()
            End If
        End If                
    End Sub

    Private Sub FixuptblCommitteeMeetings(sender as Object, e as System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            return
        end if
        
        ' Each added meeting gets its tblCommittee pointed here. Under tracking, untracked
        ' meetings are started on tracking and the addition is recorded under this collection's
        ' name.
        If e.NewItems IsNot Nothing
            For Each item As tblCommitteeMeeting In e.NewItems
                item.tblCommittee = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCommitteeMeetings", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing
            For Each item As tblCommitteeMeeting In e.OldItems

                ' The back-reference is cleared only if it still points to this committee, so a
                ' meeting already taken over by another committee keeps its new owner.
                If object.ReferenceEquals(item.tblCommittee,Me) Then
                    item.tblCommittee = Nothing
                End If
                
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMeetings", item)
                End If
            Next
        End If
    End Sub

    Private Sub FixuptblCommitteeMembers(sender as Object, e as System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            return
        end if
        
        If e.NewItems IsNot Nothing
            ' Members are handled like meetings: the back-reference is set, tracking is started if
            ' needed, and the addition is recorded under tblCommitteeMembers.
            For Each item As tblCommitteeMember In e.NewItems
                item.tblCommittee = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCommitteeMembers", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing
            For Each item As tblCommitteeMember In e.OldItems

                ' As with meetings, only a member still pointing here loses its committee
                ' reference.
                If object.ReferenceEquals(item.tblCommittee,Me) Then
                    item.tblCommittee = Nothing
                End If
                
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMembers", item)
                End If
            Next
        End If
    End Sub
    #End Region

End Class
End Namespace
