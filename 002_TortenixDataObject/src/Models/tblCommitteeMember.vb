' Represents one committee membership row as a change-tracked entity that can be serialized by
' data contract, linking a committee, a contact and a member type through Guid foreign keys. Each
' foreign key has a matching navigation property, and setting either side keeps the two in step.
' The Fixup methods also keep this object in the parent's tblCommitteeMembers collection. Data and
' navigation setters report through OnPropertyChanged or OnNavigationPropertyChanged, and value
' changes pass their old values to the lazily created ObjectChangeTracker. While deserialization
' runs, IsDeserializing suppresses the relationship fixups, and tracking is switched on once it
' finishes.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference keeps object references, so a parent reached twice in a graph stays one object. The
''' KnownType list lets the serializer handle the three parent types met through the navigation
''' properties.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblCommitteeMemberType))>
<KnownType(GetType(tblContact))>
<KnownType(GetType(tblCommittee))>
Public Class tblCommitteeMember
		Implements IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Each value goes through its property setter, so the key guard and change recording
        ''' apply. The Guid.Empty assignments match the fields' defaults and do nothing. The dates
        ''' move from Date.MinValue to today, so their old values are passed to RecordOriginalValue
        ''' and PropertyChanged is raised.
        ''' </summary>
        Public Sub New()
            CommitteeMemberID = Guid.NewGuid()
            CommitteeID = Guid.Empty
            ContactID = Guid.Empty
            CommitteeMemberTypeID = Guid.Empty
            StartDate = Date.Today
            FinishDate = Date.Today
        End Sub

        ''' <summary>
        ''' Identifies the entity by the CommitteeMemberID field alone.
        ''' </summary>
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            Return _committeeMemberID
        End Function

        ''' <summary>
        ''' Returns a fixed label for the entity type, not a per-record value.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return "Committee Member"
        End Function

        ''' <summary>
        ''' Lists the editable data columns; the key CommitteeMemberID and the navigation properties
        ''' are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As New List(Of String)
            properties.Add("CommitteeID")
            properties.Add("ContactID")
            properties.Add("CommitteeMemberTypeID")
            properties.Add("StartDate")
            properties.Add("FinishDate")
            Return properties
        End Function

        ''' <summary>
        ''' The match ignores case, so "ContactID" and "CONTACTID" both give tblContact. Any other
        ''' name returns Nothing, and a Nothing argument throws on ToLower.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Select Case ForeignKeyPropertyName.ToLower()
                Case "committeemembertypeid"
                    Return GetType(tblCommitteeMemberType)
                Case "contactid"
                    Return GetType(tblContact)
                Case "committeeid"
                    Return GetType(tblCommittee)
            End Select
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblCommitteeMembers"
        End Function

        ''' <summary>
        ''' Returns False for any entity passed in, since this type has no child collections of its
        ''' own.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim entityType As Type = Entity.GetType()
            Return False
        End Function

        ''' <summary>
        ''' Copies the entity through a DataContractSerializer round trip in memory. The navigation
        ''' properties and ChangeTracker are data members, so reachable related entities travel with
        ''' it, and IsReference keeps shared references shared inside the copy. The serializer does
        ''' not run the constructor; OnDeserializingMethod and OnDeserializedMethod run instead, so
        ''' the copy ends with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            Dim serializer As New DataContractSerializer(GetType(tblCommitteeMember))
            Using stream As New MemoryStream()
                serializer.WriteObject(stream, Me)
                ' Rewinds the stream so ReadObject starts at the beginning of what was just
                ' written.
                stream.Position = 0
                Return DirectCast(serializer.ReadObject(stream), tblCommitteeMember)
            End Using
        End Function

    #Region "Primitive Properties"

        ''' <summary>
        ''' Backing field for the primary key.
        ''' </summary>
        Private _committeeMemberID As Guid
        <DataMember()>
        Public Property CommitteeMemberID() As Guid
            Get
                Return _committeeMemberID
            End Get
            Set(ByVal value As Guid)
                If _committeeMemberID <> value Then
                    ' Example: a tracked entity in the Modified state throws here. An untracked
                    ' entity, or one still in Added, stores the new key and raises
                    ' PropertyChanged.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'CommitteeMemberID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    _committeeMemberID = value
                    OnPropertyChanged("CommitteeMemberID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Foreign key to tblCommittee, kept consistent with the tblCommittee navigation property.
        ''' </summary>
        Private _committeeID As Guid
        <DataMember()>
        Public Property CommitteeID() As Guid
            Get
                Return _committeeID
            End Get
            Set(ByVal value As Guid)
                If _committeeID <> value Then
                    ' The old value is handed to the tracker before any field changes, so the
                    ' tracker sees the value as it was before this assignment.
                    ChangeTracker.RecordOriginalValue("CommitteeID", _committeeID)
                    If Not IsDeserializing Then
                        ' Example: tblCommittee holds key A and CommitteeID is set to B. The
                        ' reference is dropped first, its fixup removes this member from A's
                        ' collection, and only then is _committeeID set to B. This step is skipped
                        ' while deserializing, when the serializer sets members in its own order.
                        If tblCommittee IsNot Nothing AndAlso tblCommittee.CommitteeID <> value Then
                            tblCommittee = Nothing
                        End If
                    End If
                    _committeeID = value
                    OnPropertyChanged("CommitteeID")
                End If
            End Set
        End Property

        Private _contactID As Guid
        <DataMember()>
        Public Property ContactID() As Guid
            Get
                Return _contactID
            End Get
            Set(ByVal value As Guid)
                If _contactID <> value Then
                    ChangeTracker.RecordOriginalValue("ContactID", _contactID)
                    If Not IsDeserializing Then
                        ' Same pattern as CommitteeID, applied to the contact link.
                        If tblContact IsNot Nothing AndAlso tblContact.ContactID <> value Then
                            tblContact = Nothing
                        End If
                    End If
                    _contactID = value
                    OnPropertyChanged("ContactID")
                End If
            End Set
        End Property

        Private _committeeMemberTypeID As Guid
        <DataMember()>
        Public Property CommitteeMemberTypeID() As Guid
            Get
                Return _committeeMemberTypeID
            End Get
            Set(ByVal value As Guid)
                If _committeeMemberTypeID <> value Then
                    ChangeTracker.RecordOriginalValue("CommitteeMemberTypeID", _committeeMemberTypeID)
                    If Not IsDeserializing Then
                        ' Same pattern as CommitteeID, applied to the member type link.
                        If tblCommitteeMemberType IsNot Nothing AndAlso tblCommitteeMemberType.CommitteeMemberTypeID <> value Then
                            tblCommitteeMemberType = Nothing
                        End If
                    End If
                    _committeeMemberTypeID = value
                    OnPropertyChanged("CommitteeMemberTypeID")
                End If
            End Set
        End Property

        Private _startDate As Date
        <DataMember()>
        Public Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(ByVal value As Date)
                ' The comparison includes the time part, so assigning the same day with a
                ' different time counts as a change.
                If _startDate <> value Then
                    ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                    _startDate = value
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property

        Private _finishDate As Date
        <DataMember()>
        Public Property FinishDate() As Date
            Get
                Return _finishDate
            End Get
            Set(ByVal value As Date)
                If _finishDate <> value Then
                    ChangeTracker.RecordOriginalValue("FinishDate", _finishDate)
                    _finishDate = value
                    OnPropertyChanged("FinishDate")
                End If
            End Set
        End Property

    #End Region

    #Region "Navigation Properties"

        ''' <summary>
        ''' The comparison is by reference, so assigning a different object with the same key still
        ''' runs the fixup.
        ''' </summary>
        Private _tblCommitteeMemberType As tblCommitteeMemberType
        <DataMember()>
        Public Property tblCommitteeMemberType() As tblCommitteeMemberType
            Get
                Return _tblCommitteeMemberType
            End Get
            Set(ByVal value As tblCommitteeMemberType)
                If _tblCommitteeMemberType IsNot value Then
                    Dim previousValue As tblCommitteeMemberType = _tblCommitteeMemberType
                    _tblCommitteeMemberType = value
                    ' The field is set before the fixup, so the fixup sees the new parent while
                    ' previousValue holds the old one.
                    FixuptblCommitteeMemberType(previousValue)
                    ' Navigation changes raise PropertyChanged without touching the state; the
                    ' foreign-key setter called from the fixup marks Modified when the key
                    ' differs.
                    OnNavigationPropertyChanged("tblCommitteeMemberType")
                End If
            End Set
        End Property

        Private _tblContact As tblContact
        <DataMember()>
        Public Property tblContact() As tblContact
            Get
                Return _tblContact
            End Get
            Set(ByVal value As tblContact)
                If _tblContact IsNot value Then
                    Dim previousValue As tblContact = _tblContact
                    _tblContact = value
                    FixuptblContact(previousValue)
                    OnNavigationPropertyChanged("tblContact")
                End If
            End Set
        End Property

        Private _tblCommittee As tblCommittee
        <DataMember()>
        Public Property tblCommittee() As tblCommittee
            Get
                Return _tblCommittee
            End Get
            Set(ByVal value As tblCommittee)
                If _tblCommittee IsNot value Then
                    Dim previousValue As tblCommittee = _tblCommittee
                    _tblCommittee = value
                    FixuptblCommittee(previousValue)
                    OnNavigationPropertyChanged("tblCommittee")
                End If
            End Set
        End Property

    #End Region

    #Region "ChangeTracking"

        #Region "Change Tracking Boilerplate"
        ''' <summary>
        ''' Added and Deleted are kept, so a new entity stays an insert and a deleted one stays a
        ''' delete. Any other state becomes Modified before listeners are told.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' The event is private, so listeners subscribe only through the INotifyPropertyChanged
        ''' interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The field is excluded from binary serialization, while the ChangeTracker property below
        ''' is a data-contract member.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker
        <DataMember()>
        Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created on first use, with the state handler attached at the same
                ' time, so this getter does not return Nothing.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' The handler moves from the old tracker to the new one, so a replaced tracker no
                ' longer calls back into this entity.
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
        ''' A move to Deleted drops every navigation reference. Each setter's fixup then takes this
        ''' member out of that parent's tblCommitteeMembers collection.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        ''' <summary>
        ''' Called before any member is read in. Setting the flag here makes foreign-key setters and
        ''' fixups leave navigation links alone.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' After all members are set, the flag is cleared and tracking is enabled, so later key
        ''' changes are guarded and fixups record original values.
        ''' </summary>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' Each assignment goes through its navigation setter, so the matching fixup runs for every
        ''' link cleared.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
            tblCommitteeMemberType = Nothing
            tblContact = Nothing
            tblCommittee = Nothing
        End Sub
        #End Region

        ''' <summary>
        ''' Example: moving from type X to type Y removes this member from X's collection and adds
        ''' it to Y's. It copies Y's key into CommitteeMemberTypeID and records X as the original
        ''' reference. Moving back to X later finds X already recorded and removes that entry, so
        ''' the link no longer counts as changed.
        ''' </summary>
        Private Sub FixuptblCommitteeMemberType(ByVal previousValue As tblCommitteeMemberType)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMembers.Contains(Me) Then
                previousValue.tblCommitteeMembers.Remove(Me)
            End If

            If tblCommitteeMemberType IsNot Nothing Then
                If Not tblCommitteeMemberType.tblCommitteeMembers.Contains(Me) Then
                    tblCommitteeMemberType.tblCommitteeMembers.Add(Me)
                End If

                ' The key is copied after the reference is set, so the foreign-key setter sees a
                ' matching reference and does not clear it again.
                CommitteeMemberTypeID = tblCommitteeMemberType.CommitteeMemberTypeID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCommitteeMemberType") AndAlso ChangeTracker.OriginalValues("tblCommitteeMemberType") Is tblCommitteeMemberType Then
                    ChangeTracker.OriginalValues.Remove("tblCommitteeMemberType")
                Else
                    ChangeTracker.RecordOriginalValue("tblCommitteeMemberType", previousValue)
                End If
                ' A newly linked parent that is not yet tracked has tracking started, so its later
                ' changes are recorded too.
                If tblCommitteeMemberType IsNot Nothing AndAlso Not tblCommitteeMemberType.ChangeTracker.ChangeTrackingEnabled Then
                    tblCommitteeMemberType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblCommitteeMemberType, for the contact link and tblContact's
        ''' tblCommitteeMembers collection.
        ''' </summary>
        Private Sub FixuptblContact(ByVal previousValue As tblContact)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMembers.Contains(Me) Then
                previousValue.tblCommitteeMembers.Remove(Me)
            End If

            If tblContact IsNot Nothing Then
                If Not tblContact.tblCommitteeMembers.Contains(Me) Then
                    tblContact.tblCommitteeMembers.Add(Me)
                End If

                ContactID = tblContact.ContactID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblContact") AndAlso ChangeTracker.OriginalValues("tblContact") Is tblContact Then
                    ChangeTracker.OriginalValues.Remove("tblContact")
                Else
                    ChangeTracker.RecordOriginalValue("tblContact", previousValue)
                End If
                If tblContact IsNot Nothing AndAlso Not tblContact.ChangeTracker.ChangeTrackingEnabled Then
                    tblContact.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps again for the committee link, syncing CommitteeID from the linked committee.
        ''' </summary>
        Private Sub FixuptblCommittee(ByVal previousValue As tblCommittee)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblCommitteeMembers.Contains(Me) Then
                previousValue.tblCommitteeMembers.Remove(Me)
            End If

            If tblCommittee IsNot Nothing Then
                If Not tblCommittee.tblCommitteeMembers.Contains(Me) Then
                    tblCommittee.tblCommitteeMembers.Add(Me)
                End If

                CommitteeID = tblCommittee.CommitteeID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblCommittee") AndAlso ChangeTracker.OriginalValues("tblCommittee") Is tblCommittee Then
                    ChangeTracker.OriginalValues.Remove("tblCommittee")
                Else
                    ChangeTracker.RecordOriginalValue("tblCommittee", previousValue)
                End If
                If tblCommittee IsNot Nothing AndAlso Not tblCommittee.ChangeTracker.ChangeTrackingEnabled Then
                    tblCommittee.StartTracking()
                End If
            End If
        End Sub

    #End Region

End Class
End Namespace
