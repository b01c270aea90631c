' Represents a committee member type as a self-tracking entity that owns a collection of committee
' members. Scalar setters report their old values to the ObjectChangeTracker and mark the entity
' Modified through OnPropertyChanged. FixuptblCommitteeMembers keeps each member's
' tblCommitteeMemberType reference in step with the collection, recording additions and removals
' once tracking is on. Serialization callbacks suppress that fixup while a graph is rebuilt and
' then enable tracking. The IRecordCard members let generic code read the key and description,
' toggle the archive flag, delete, clone and edit the member collection.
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
''' IsReference keeps members that share one type pointing at a single serialized instance. The
''' KnownType entry admits tblCommitteeMember into the graph.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblCommitteeMember))> _
Public Class tblCommitteeMemberType
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

    #Region "Primitive Properties"

    <DataMember()> _
    Public Property CommitteeMemberTypeID() As Guid
        Get
            Return _committeememberTypeID
        End Get
        Set
            If not Object.Equals(_committeememberTypeID, Value)
                ' Changing the key is permitted only when untracked or in the Added state.
                ' Example: a tracked type in the Unchanged state throws on any new Guid, whereas
                ' one in the Added state accepts it.
                If not ChangeTracker.ChangeTrackingEnabled OrElse ChangeTracker.State = ObjectState.Added
                    Me._committeememberTypeID = Value
                    OnPropertyChanged("CommitteeMemberTypeID")
                Else
                    Throw New InvalidOperationException("The property 'CommitteeMemberTypeID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
            End If
        End Set
    End Property
    Private _committeememberTypeID As Guid

    <DataMember()> _
    Public Property CommitteeMemberTypeDsc() As String
        Get
            Return _committeeMemberTypeDsc
        End Get
        Set
            If not Object.Equals(_committeeMemberTypeDsc, Value)
                ' The old value goes to the tracker before the field changes. An unchanged
                ' assignment skips both recording and the Modified transition.
                ChangeTracker.RecordOriginalValue("CommitteeMemberTypeDsc", _committeeMemberTypeDsc)
                Me._committeeMemberTypeDsc = Value
                OnPropertyChanged("CommitteeMemberTypeDsc")
            End If
        End Set
    End Property
    Private _committeeMemberTypeDsc As String

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set
            If not Object.Equals(_archive, Value)
                ' The archive flag follows the same record-then-notify order, so toggling it on an
                ' Unchanged entity makes it Modified.
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                Me._archive = Value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Boolean

    #End Region

    #Region "Navigation Properties"

    <DataMember()> _
    Public Property tblCommitteeMembers() As TrackableCollection(Of tblCommitteeMember)
        Get
            ' Lazily created with FixuptblCommitteeMembers attached, so the getter never returns
            ' Nothing and every change to the collection is fixed up.
            If _tblCommitteeMembers Is Nothing Then
                _tblCommitteeMembers = New TrackableCollection(Of tblCommitteeMember)()
                AddHandler _tblCommitteeMembers.CollectionChanged, AddressOf FixuptblCommitteeMembers
            End If
            Return _tblCommitteeMembers
        End Get
        Set
            If Not Object.ReferenceEquals(_tblCommitteeMembers, value) Then
                ' Swapping the collection is refused under tracking, since no collection events
                ' fire for the exchange and nothing would be recorded.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
            
                ' The handler follows the current collection, so edits to a replaced collection no
                ' longer reach this type.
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
    Public ReadOnly Property RecordCardDsc() As String Implements IRecordCard.RecordCardDsc
        Get
            Return CommitteeMemberTypeDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID() As System.Guid Implements IRecordCard.RecordCardID
        Get
            Return CommitteeMemberTypeID
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName() As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "CommitteeMemberTypeID"
        End Get
    End Property

    Public Sub SetArchive(Archive as boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive 
	End Sub

    Public Function GetArchive() as Boolean Implements IRecordCard.GetArchive
        Return Archive
	End Function

    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()	
	End Sub

    Public Function EntityKey as System.Guid Implements IRecordCard.EntityKey
        Return _committeememberTypeID
	End Function

    Public Function GetRecordKey() as String Implements IRecordCard.GetRecordKey
        Return "Committee Member Type"	
	End Function

    ''' <summary>
    ''' Only the description and archive flag are listed; this type has no foreign-key column among
    ''' its properties.
    ''' </summary>
    Public Function GetDataboundProperties() as System.Collections.Generic.List(Of String) Implements IRecordCard.GetDataboundProperties
        Dim m_list as New System.Collections.Generic.List(Of String)
        with m_list
            .ADD ("CommitteeMemberTypeDsc")
            .ADD ("Archive")
        End With 
        
        Return m_list 
	End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName as String) as System.Type Implements IRecordCard.GetParentEntityType
         ' No foreign-key name maps to a parent here, so every name yields Nothing.
         Dim m_FKPropertyName as String = ForeignKeyPropertyName.ToLower

        Return Nothing
	End Function

    Public Function PluralEntityName() as String Implements IRecordCard.PluralEntityName
        Return ""
	End Function
 
    Public Function AddEntityToCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IRecordCard.AddEntityToCollection
        ' Only an exact tblCommitteeMember runtime type is accepted, and the add goes through the
        ' collection so the fixup points the member at this type. Anything else returns False.
        Dim m_EntityType as System.Type = Entity.GetType()
        
        if (m_EntityType is GetType(tblCommitteeMember)) then
            Me.tblCommitteeMembers.Add(CType(Entity,tblCommitteeMember))
            Return true
        End If 

            return False
    End Function

    Public Function RemoveEntityFromCollection(Entity as IObjectWithChangeTracker) as Boolean Implements IRecordCard.RemoveEntityFromCollection
        ' Returns True for a member even if it was not in the collection, since Remove's result is
        ' not checked.
        Dim m_EntityType as System.Type = Entity.GetType()
        
        if (m_EntityType is GetType(tblCommitteeMember)) then
            Me.tblCommitteeMembers.Remove(CType(Entity,tblCommitteeMember))
            Return true
        End If 

            return False
    End Function  

    Public Function Clone() as IObjectWithChangeTracker Implements IRecordCard.Clone
        ' Deep copy through a DataContract round-trip in memory. Related members and the
        ' ChangeTracker data member are written and read back, and the deserialization callback
        ' enables tracking on the copy.
        Dim K As New System.Runtime.Serialization.DataContractSerializer(GetType(tblCommitteeMemberType)) 
        Using mStream As new System.IO.MemoryStream()
            K.WriteObject(mstream,Me)
            mStream.Position = 0
            Return CType(K.ReadObject(mStream), tblCommitteeMemberType)
        End Using
    End Function
    #End Region

    #Region "IObjectWithChangeTracker IMPLEMENTATION"

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Added and Deleted survive a property change; other states become Modified before
        ' PropertyChanged is raised.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the event without altering the tracker state.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <DataMember()> _
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' First access creates the tracker and subscribes to its state changes, so setters
            ' called from the constructor already have a tracker.
            if _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set
               
            ' The handler is moved to the newly assigned tracker so a replaced tracker can no
            ' longer clear this type's members.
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
        ' On entering Deleted, the member collection is emptied so this type no longer holds its
        ' members.
        If e.NewState = ObjectState.Deleted
            ClearNavigationProperties
        End If
    End Sub
    #End Region

    #Region "Private Methods"
    Public Sub New
        ' Each new type gets a fresh Guid key and an empty description rather than Nothing.
        Me.CommitteeMemberTypeID = Guid.NewGuid
        Me.CommitteeMemberTypeDsc = ""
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
        ' Suppresses FixuptblCommitteeMembers while members are restored, so incoming items are
        ' not re-pointed or recorded as additions.
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context as StreamingContext)
        ' After the graph is rebuilt, fixups resume and tracking is turned on for the deserialized
        ' or cloned type.
        IsDeserializing = false
        ChangeTracker.ChangeTrackingEnabled = true
    End Sub 

    Protected Overridable Sub ClearNavigationProperties()
        Me.tblCommitteeMembers.Clear()
    End Sub

    Private Sub FixuptblCommitteeMembers(sender as Object, e as System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            return
        end if
        
        If e.NewItems IsNot Nothing
            For Each item As tblCommitteeMember In e.NewItems
                ' Only the member's tblCommitteeMemberType side is set here; its committee
                ' reference is maintained by the committee's own fixup.
                item.tblCommitteeMemberType = Me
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

                ' The member's type is cleared only if it still refers to this instance, so a
                ' member already reassigned to another type keeps it.
                If object.ReferenceEquals(item.tblCommitteeMemberType,Me) Then
                    item.tblCommitteeMemberType = Nothing
                End If
                
                ' The removal is recorded only under tracking, matching how additions are recorded
                ' above.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCommitteeMembers", item)
                End If
            Next
        End If
    End Sub
    #End Region

End Class
End Namespace
