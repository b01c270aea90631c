' Implements an entity that links one pupil to one subscription, with its own start, finish and
' leave-reason data, and keeps its object graph and change-tracking state consistent on its own.
' Scalar setters record the old value in the ChangeTracker and mark the object Modified through
' OnPropertyChanged. Navigation setters call a Fixup method that updates the parent's inverse
' collection and copies the parent's key into the matching foreign-key property. Foreign-key
' setters drop a navigation reference whose key no longer matches. Deserialization suspends all
' fixups through IsDeserializing and then switches tracking on.
Option Strict Off

Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference keeps shared and circular references, such as a member that appears in its
''' subscription's member collection, as one object when serialized. The KnownType list names each
''' type reachable through the navigation properties below.
''' </summary>
<Serializable()> _
<DataContract(IsReference:=True)> _
<KnownType(GetType(tblLeaveReason))> _
<KnownType(GetType(tblSubscription))> _
<KnownType(GetType(tblSubscriptionApplication))> _
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))> _
<KnownType(GetType(tblPupil))> _
Public Class tblSubscriptionMember
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Each instance gets a new Guid key and a StartDate of today with no time part; FinishDate and
    ''' LeaveReason start empty. These assignments go through the property setters, so the first one
    ''' creates the change tracker lazily. The key setter accepts this write only while tracking is
    ''' off or the state is Added.
    ''' </summary>
    Public Sub New()
        SubscriptionMemberId = System.Guid.NewGuid()
        SubscriptionId = SubscriptionId
        PupilID = PupilID
        LeaveReason = Nothing
        StartDate = Now.Date
        FinishDate = Nothing
        Notes = ""
    End Sub

    ''' <summary>
    ''' LeaveReasonDsc, PayerName and PupilName are plain serialized values. They are not in
    ''' GetDataboundProperties and have no change tracking, so writing them never marks the object
    ''' Modified.
    ''' </summary>
    <DataMember()> _
    Public Property LeaveReasonDsc As String

    <DataMember()> _
    Public Property PayerName As String

    <DataMember()> _
    Public Property PupilName As String

    ''' <summary>
    ''' Returns the backing field of SubscriptionMemberId, the same Guid that the key setter
    ''' protects once tracking is on.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me.mSubscriptionMemberId
    End Function

    ''' <summary>
    ''' Returns a fixed label for the entity type, not a per-record value.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Subscription Member"
    End Function

    ''' <summary>
    ''' Builds a new list on each call. It contains the foreign keys and editable fields, but not
    ''' the primary key or the three descriptive auto-properties.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim list As New List(Of String)

        list.Add("SubscriptionId")
        list.Add("PupilID")
        list.Add("StartDate")
        list.Add("FinishDate")
        list.Add("Notes")
        list.Add("LeaveReason")
        list.Add("PaidByDirectDebit")

        Return list
    End Function

    ''' <summary>
    ''' Matching is case-insensitive because the name is lower-cased first; for example "PupilID"
    ''' becomes "pupilid" and returns tblPupil. Any name not listed returns Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As System.Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower
            Case "leavereason"
                Return GetType(tblLeaveReason)
            Case "subscriptionid"
                Return GetType(tblSubscription)
            Case "pupilid"
                Return GetType(tblPupil)
        End Select

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblSubscriptionMembers"
    End Function

    ''' <summary>
    ''' Select Case compares the exact runtime type, so a derived type falls to Case Else and
    ''' returns False. The Add raises CollectionChanged, and FixuptblSubscriptionApplications or
    ''' FixuptblSubscriptionMemberBillingPeriods then sets the child's back-reference. With Option
    ''' Strict Off, the interface-typed argument is converted to the collection's item type at run
    ''' time.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        Select Case Entity.GetType
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Add(Entity)
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriods.Add(Entity)
                Return True

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The result of Remove is ignored, so a matching type returns True even when the entity was
    ''' not in the collection. The CollectionChanged handler clears the child's back-reference for
    ''' items that were actually removed.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Select Case Entity.GetType
            Case GetType(tblSubscriptionApplication)
                Me.tblSubscriptionApplications.Remove(Entity)
                Return True
            Case GetType(tblSubscriptionMemberBillingPeriod)
                Me.tblSubscriptionMemberBillingPeriods.Remove(Entity)
                Return True


            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Deep-copies by writing this object to an in-memory stream with DataContractSerializer and
    ''' reading it back. Every DataMember is copied, including the key, the navigation graph and the
    ''' ChangeTracker. Reading back runs OnDeserializedMethod, so the copy leaves with change
    ''' tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(tblSubscriptionMember))

        Using stream As New System.IO.MemoryStream
            serializer.WriteObject(stream, Me)
            stream.Position = 0
            Return DirectCast(serializer.ReadObject(stream), tblSubscriptionMember)
        End Using
    End Function

    ''' <summary>
    ''' Primary key. Writing an equal value is a no-op with no event.
    ''' </summary>
    <DataMember()> _
    Public Property SubscriptionMemberId As Guid
        Get
            Return Me.mSubscriptionMemberId
        End Get
        Set(value As Guid)
            If Not Object.Equals(Me.mSubscriptionMemberId, value) Then
                ' Once tracking is on, the key may change only while the state is Added. Any other
                ' tracked state throws before the field changes.
                If (Me.ChangeTracker.ChangeTrackingEnabled AndAlso Me.ChangeTracker.State <> ObjectState.Added) Then
                    Throw New InvalidOperationException("The property 'SubscriptionMemberId' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                Me.mSubscriptionMemberId = value
                Me.OnPropertyChanged("SubscriptionMemberId")
            End If
        End Set
    End Property
    Private mSubscriptionMemberId As Guid


    <DataMember()> _
    Public Property SubscriptionId As Guid
        Get
            Return Me.mSubscriptionId
        End Get
        Set(value As Guid)
            ' The old value is recorded before the field changes, so the tracker keeps the value
            ' from before this edit.
            If Not Object.Equals(Me.mSubscriptionId, value) Then
                Me.ChangeTracker.RecordOriginalValue("SubscriptionId", Me.mSubscriptionId)
                If Not Me.IsDeserializing Then
                    ' A subscription reference whose key differs from the new id is dropped. That
                    ' runs FixuptblSubscription, which removes this member from that
                    ' subscription's collection. Example: the reference holds key A and value is
                    ' B, so the member leaves A's tblSubscriptionMembers and then mSubscriptionId
                    ' becomes B. This check is skipped during deserialization, when fixups are
                    ' suspended.
                    If Me.tblSubscription IsNot Nothing AndAlso Not Object.Equals(Me.tblSubscription.SubscriptionId, value) Then
                        Me.tblSubscription = Nothing
                    End If
                End If
                Me.mSubscriptionId = value
                Me.OnPropertyChanged("SubscriptionId")
            End If
        End Set
    End Property
    Private mSubscriptionId As Guid

    <DataMember()> _
    Public Property PupilID As Guid
        Get
            Return Me.mPupilID
        End Get
        Set(value As Guid)
            ' Follows the same pattern as SubscriptionId: record the old value, drop a tblPupil
            ' reference whose PupilID differs, then store and notify.
            If Not Object.Equals(Me.mPupilID, value) Then
                Me.ChangeTracker.RecordOriginalValue("PupilID", Me.mPupilID)
                If Not Me.IsDeserializing Then
                    If Me.tblPupil IsNot Nothing AndAlso Not Object.Equals(Me.tblPupil.PupilID, value) Then
                        Me.tblPupil = Nothing
                    End If
                End If
                Me.mPupilID = value
                Me.OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private mPupilID As Guid

    <DataMember()> _
    Public Property StartDate As Date
        Get
            Return Me.mStartDate
        End Get
        Set(value As Date)
            ' Object.Equals compares the boxed dates exactly, tick for tick, so a different time
            ' of day on the same date still counts as a change.
            If Not Object.Equals(Me.mStartDate, value) Then
                Me.ChangeTracker.RecordOriginalValue("StartDate", Me.mStartDate)
                Me.mStartDate = value
                Me.OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private mStartDate As Date

    <DataMember()> _
    Public Property FinishDate As Date?
        Get
            Return Me.mFinishDate
        End Get
        Set(value As Date?)
            ' Object.Equals also handles the empty case, so setting Nothing over Nothing raises no
            ' event and records nothing.
            If Not Object.Equals(Me.mFinishDate, value) Then
                Me.ChangeTracker.RecordOriginalValue("FinishDate", Me.mFinishDate)
                Me.mFinishDate = value
                Me.OnPropertyChanged("FinishDate")
            End If
        End Set
    End Property
    Private mFinishDate As Date?

    <DataMember()> _
    Public Property Notes As String
        Get
            Return Me.mNotes
        End Get
        Set(value As String)
            If Not Object.Equals(Me.mNotes, value) Then
                Me.ChangeTracker.RecordOriginalValue("Notes", Me.mNotes)
                Me.mNotes = value
                Me.OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private mNotes As String

    <DataMember()> _
    Public Property LeaveReason As Guid?
        Get
            Return Me.mLeaveReason
        End Get
        Set(value As Guid?)
            ' Clearing a mismatched tblLeaveReason runs FixuptblLeaveReason, which writes Nothing
            ' back into this property through a nested call. That nested write happens first, and
            ' the assignment below then replaces it with value, so the final value is the one
            ' passed in.
            If Not Object.Equals(Me.mLeaveReason, value) Then
                Me.ChangeTracker.RecordOriginalValue("LeaveReason", Me.mLeaveReason)
                If Not Me.IsDeserializing Then
                    If Me.tblLeaveReason IsNot Nothing AndAlso Not Object.Equals(Me.tblLeaveReason.LeaveReason, value) Then
                        Me.tblLeaveReason = Nothing
                    End If
                End If
                Me.mLeaveReason = value
                Me.OnPropertyChanged("LeaveReason")
            End If
        End Set
    End Property
    Private mLeaveReason As Guid?

    <DataMember()> _
    Public Property PaidByDirectDebit As Boolean
        Get
            Return Me.mPaidByDirectDebit
        End Get
        Set(value As Boolean)
            ' A plain tracked flag with no related navigation object.
            If Not Object.Equals(Me.mPaidByDirectDebit, value) Then
                Me.ChangeTracker.RecordOriginalValue("PaidByDirectDebit", Me.mPaidByDirectDebit)
                Me.mPaidByDirectDebit = value
                Me.OnPropertyChanged("PaidByDirectDebit")
            End If
        End Set
    End Property
    Private mPaidByDirectDebit As Boolean


    ''' <summary>
    ''' Navigation setters compare by reference, store the new object, then pass the old one to the
    ''' fixup, which reads the new one through the property. OnNavigationPropertyChanged does not
    ''' change the state; the state moves to Modified only when the fixup writes the foreign key.
    ''' </summary>
    <DataMember()> _
    Public Property tblLeaveReason As tblLeaveReason
        Get
            Return Me.mtblLeaveReason
        End Get
        Set(value As tblLeaveReason)
            If Not Object.ReferenceEquals(Me.mtblLeaveReason, value) Then
                Dim previousValue As tblLeaveReason = Me.mtblLeaveReason
                Me.mtblLeaveReason = value
                Me.FixuptblLeaveReason(previousValue)
                Me.OnNavigationPropertyChanged("tblLeaveReason")
            End If
        End Set
    End Property
    Private mtblLeaveReason As tblLeaveReason

    <DataMember()> _
    Public Property tblSubscription As tblSubscription
        Get
            Return Me.mtblSubscription
        End Get
        Set(value As tblSubscription)
            If Not Object.ReferenceEquals(Me.mtblSubscription, value) Then
                Dim previousValue As tblSubscription = Me.mtblSubscription
                Me.mtblSubscription = value
                Me.FixuptblSubscription(previousValue)
                Me.OnNavigationPropertyChanged("tblSubscription")
            End If
        End Set
    End Property
    Private mtblSubscription As tblSubscription

    ''' <summary>
    ''' The collection is created on first read and gets its CollectionChanged handler at that
    ''' point. Adding or removing children therefore always runs the fixup, even if nothing has read
    ''' the property before.
    ''' </summary>
    <DataMember()> _
    Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If Me.mtblSubscriptionApplications Is Nothing Then
                Me.mtblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler Me.mtblSubscriptionApplications.CollectionChanged, AddressOf Me.FixuptblSubscriptionApplications
            End If
            Return Me.mtblSubscriptionApplications
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(Me.mtblSubscriptionApplications, value) Then
                ' Replacing the whole collection is refused while tracking is on, because the
                ' tracker records collection changes item by item through the handler.
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                ' The handler moves from the old collection to the new one, so the old collection
                ' no longer affects this entity. A Nothing value is allowed, and the next read
                ' then creates an empty collection.
                If Me.mtblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler Me.mtblSubscriptionApplications.CollectionChanged, AddressOf Me.FixuptblSubscriptionApplications
                End If
                Me.mtblSubscriptionApplications = value
                If Me.mtblSubscriptionApplications IsNot Nothing Then
                    AddHandler Me.mtblSubscriptionApplications.CollectionChanged, AddressOf Me.FixuptblSubscriptionApplications
                End If
                Me.OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property
    Private mtblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    ''' <summary>
    ''' Works like tblSubscriptionApplications: created on first read with its handler attached, and
    ''' replaceable only while tracking is off.
    ''' </summary>
    <DataMember()> _
    Public Property tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            If Me.mtblSubscriptionMemberBillingPeriods Is Nothing Then
                Me.mtblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
                AddHandler Me.mtblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf Me.FixuptblSubscriptionMemberBillingPeriods
            End If
            Return Me.mtblSubscriptionMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not Object.ReferenceEquals(Me.mtblSubscriptionMemberBillingPeriods, value) Then
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If Me.mtblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler Me.mtblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf Me.FixuptblSubscriptionMemberBillingPeriods
                End If
                Me.mtblSubscriptionMemberBillingPeriods = value
                If Me.mtblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    AddHandler Me.mtblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf Me.FixuptblSubscriptionMemberBillingPeriods
                End If
                Me.OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
            End If
        End Set
    End Property
    Private mtblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

    ''' <summary>
    ''' Works like tblSubscription; FixuptblPupil keeps the pupil's member collection and PupilID in
    ''' step.
    ''' </summary>
    <DataMember()> _
    Public Property tblPupil As tblPupil
        Get
            Return Me.mtblPupil
        End Get
        Set(value As tblPupil)
            If Not Object.ReferenceEquals(Me.mtblPupil, value) Then
                Dim previousValue As tblPupil = Me.mtblPupil
                Me.mtblPupil = value
                Me.FixuptblPupil(previousValue)
                Me.OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private mtblPupil As tblPupil

    ''' <summary>
    ''' Only an object that is not Added or Deleted is moved to Modified, so new and deleted objects
    ''' keep their pending insert or delete.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (Me.ChangeTracker.State <> ObjectState.Added AndAlso Me.ChangeTracker.State <> ObjectState.Deleted) Then
            Me.ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Raises the notification only; the tracked state changes elsewhere, through the foreign-key
    ''' write in the fixup.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The event is private and can be subscribed to only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "ChangeTracking"

    ''' <summary>
    ''' The tracker is created on first access, so reading ChangeTracker never returns Nothing
    ''' unless Nothing was assigned. It travels with the entity as a DataMember. The setter moves
    ''' the ObjectStateChanging subscription to the new tracker.
    ''' </summary>
    <DataMember()> _
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If (Me._changeTracker Is Nothing) Then
                Me._changeTracker = New ObjectChangeTracker()
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Return Me._changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            If (Me._changeTracker IsNot Nothing) Then
                RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
            Me._changeTracker = value
            If (Me._changeTracker IsNot Nothing) Then
                AddHandler Me._changeTracker.ObjectStateChanging, AddressOf Me.HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized affects only the Serializable path; DataContractSerializer reaches the tracker
    ''' through the DataMember property above.
    ''' </summary>
    <NonSerialized()> _
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' When the tracker moves to Deleted, every navigation link is cut, so the deleted member
    ''' leaves its parents' collections before the delete is recorded.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If (e.NewState = ObjectState.Deleted) Then
            Me.ClearNavigationProperties()
        End If
    End Sub
#End Region

#Region "Serialization Methods"

    ' This property is set to true while the object's OnDeserializing and OnDeserialized methods are called.
    Protected Property IsDeserializing As Boolean
        Get
            Return Me._isDeserializing
        End Get
        Private Set(value As Boolean)
            Me._isDeserializing = value
        End Set
    End Property
    Private _isDeserializing As Boolean

    ''' <summary>
    ''' Sets the flag before members are read, so setters and fixups leave the incoming graph
    ''' exactly as it was received.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(context As StreamingContext)
        Me.IsDeserializing = True
    End Sub

    ''' <summary>
    ''' Clears the flag and turns tracking on, so an object that has just been deserialized or
    ''' cloned records changes right away.
    ''' </summary>
    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(context As StreamingContext)
        Me.IsDeserializing = False
        Me.ChangeTracker.ChangeTrackingEnabled = True
    End Sub


#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Each assignment and each Clear goes through its setter or CollectionChanged handler, so
    ''' parents and children are detached through the normal fixup paths.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        Me.tblLeaveReason = Nothing
        Me.tblSubscription = Nothing
        Me.tblSubscriptionApplications.Clear()
        Me.tblSubscriptionMemberBillingPeriods.Clear()
        Me.tblPupil = Nothing
    End Sub

    ''' <summary>
    ''' Keeps both sides of the link in step. The member is removed from the old reason's collection
    ''' and added to the new one's, and the key is copied across. When the reference is cleared and
    ''' skipKeys is False, LeaveReason is also emptied.
    ''' </summary>
    Private Sub FixuptblLeaveReason(previousValue As tblLeaveReason, Optional skipKeys As Boolean = False)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMembers.Contains(Me)) Then
            previousValue.tblSubscriptionMembers.Remove(Me)
        End If

        If (Me.tblLeaveReason IsNot Nothing) Then
            If (Not Me.tblLeaveReason.tblSubscriptionMembers.Contains(Me)) Then
                Me.tblLeaveReason.tblSubscriptionMembers.Add(Me)
            End If
            Me.LeaveReason = Me.tblLeaveReason.LeaveReason
        ElseIf (Not skipKeys) Then
            Me.LeaveReason = Nothing
        End If

        ' If the recorded original is the object now set, the change was reverted and the entry is
        ' removed. Example: original A, set to B, then back to A; the entry holding A matches and
        ' is deleted. A new parent that is not yet tracked starts tracking, so it joins the
        ' tracked graph.
        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblLeaveReason") AndAlso Me.ChangeTracker.OriginalValues("tblLeaveReason") Is Me.tblLeaveReason Then
                Me.ChangeTracker.OriginalValues.Remove("tblLeaveReason")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblLeaveReason", previousValue)
            End If
            If (Me.tblLeaveReason IsNot Nothing AndAlso Not Me.tblLeaveReason.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblLeaveReason.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblLeaveReason, except that clearing the reference leaves SubscriptionId
    ''' unchanged. Only assigning a subscription rewrites the key.
    ''' </summary>
    Private Sub FixuptblSubscription(previousValue As tblSubscription)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMembers.Contains(Me)) Then
            previousValue.tblSubscriptionMembers.Remove(Me)
        End If

        If (Me.tblSubscription IsNot Nothing) Then
            If (Not Me.tblSubscription.tblSubscriptionMembers.Contains(Me)) Then
                Me.tblSubscription.tblSubscriptionMembers.Add(Me)
            End If
            Me.SubscriptionId = Me.tblSubscription.SubscriptionId
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblSubscription") AndAlso Me.ChangeTracker.OriginalValues("tblSubscription") Is Me.tblSubscription Then
                Me.ChangeTracker.OriginalValues.Remove("tblSubscription")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblSubscription", previousValue)
            End If
            If (Me.tblSubscription IsNot Nothing AndAlso Not Me.tblSubscription.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblSubscription.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as FixuptblSubscription: clearing tblPupil keeps PupilID, and assigning a pupil
    ''' copies its PupilID.
    ''' </summary>
    Private Sub FixuptblPupil(previousValue As tblPupil)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If (previousValue IsNot Nothing AndAlso previousValue.tblSubscriptionMembers.Contains(Me)) Then
            previousValue.tblSubscriptionMembers.Remove(Me)
        End If

        If (Me.tblPupil IsNot Nothing) Then
            If (Not Me.tblPupil.tblSubscriptionMembers.Contains(Me)) Then
                Me.tblPupil.tblSubscriptionMembers.Add(Me)
            End If
            Me.PupilID = Me.tblPupil.PupilID
        End If

        If Me.ChangeTracker.ChangeTrackingEnabled Then
            If Me.ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso Me.ChangeTracker.OriginalValues("tblPupil") Is Me.tblPupil Then
                Me.ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                Me.ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If (Me.tblPupil IsNot Nothing AndAlso Not Me.tblPupil.ChangeTracker.ChangeTrackingEnabled) Then
                Me.tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each added child is pointed back at this member, and that child's own setter runs its fixup.
    ''' While tracking is on, the child starts tracking and the addition is recorded.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblSubscriptionMember = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblSubscriptionApplication In e.OldItems
                ' A removed child loses its back-reference only if it still points here, so a
                ' child already moved to another member keeps its new owner. The removal is
                ' recorded either way.
                If ReferenceEquals(item.tblSubscriptionMember, Me) Then
                    item.tblSubscriptionMember = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling as FixuptblSubscriptionApplications, applied to billing periods under the
    ''' "tblSubscriptionMemberBillingPeriods" key.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If Me.IsDeserializing Then
            Exit Sub
        End If

        If (e.NewItems IsNot Nothing) Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                item.tblSubscriptionMember = Me
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    If (Not item.ChangeTracker.ChangeTrackingEnabled) Then
                        item.StartTracking()
                    End If
                    Me.ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If

        If (e.OldItems IsNot Nothing) Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblSubscriptionMember, Me) Then
                    item.tblSubscriptionMember = Nothing
                End If
                If Me.ChangeTracker.ChangeTrackingEnabled Then
                    Me.ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If
    End Sub

#End Region


End Class
End Namespace
