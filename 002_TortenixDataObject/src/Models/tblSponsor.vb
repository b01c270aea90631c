' Represents a sponsor record as a self-tracking entity that keeps its related entities in step
' and records changes for later persistence. Scalar setters report the old value to the
' ObjectChangeTracker and move the state to Modified. The three child collections are created on
' first read and wired to fixup handlers that set each child's tblSponsor back-reference and
' record additions and removals. The tblDebtor reference fixup keeps the Debtor foreign key and
' the debtor's tblSponsors collection consistent. IsDeserializing suppresses this cross-object
' work until deserialization ends. The IRecordCard members map the key, description and archive
' flag, and Clone copies the object through a DataContractSerializer round-trip.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Collections.Specialized
Imports System.IO

Namespace Models

''' <summary>
''' KnownType lets the DataContractSerializer handle the related entity types reachable through the
''' navigation properties. IsReference:=True writes shared objects once as references, so the
''' sponsor-debtor-tblSponsors cycle serializes without endless recursion.
''' </summary>
<KnownType(GetType(tblGroupMemberBillingPeriod))>
<KnownType(GetType(tblSubscriptionApplication))>
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))>
<KnownType(GetType(tblDebtor))>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class tblSponsor
    Implements IRecordCard
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

#Region "Primitive Properties"

    <DataMember()>
    Public Property Sponsor() As Global.System.Guid
        Get
            Return _sponsor
        End Get
        Set(ByVal value As Global.System.Guid)
            ' Writing the same key is a no-op. A different key is rejected while tracking is
            ' enabled, unless the state is Added, so a tracked persisted row never changes
            ' identity.
            If Not Object.Equals(_sponsor, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Sponsor' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _sponsor = value
                OnPropertyChanged("Sponsor")
            End If
        End Set
    End Property
    Private _sponsor As Global.System.Guid

    <DataMember()>
    Public Property SponsorDsc() As String
        Get
            Return _sponsorDsc
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_sponsorDsc, value) Then
                ' The pre-change value is handed to the tracker before the field is overwritten.
                ' The same order is used in every tracked scalar setter below.
                ChangeTracker.RecordOriginalValue("SponsorDsc", _sponsorDsc)
                _sponsorDsc = value
                OnPropertyChanged("SponsorDsc")
            End If
        End Set
    End Property
    Private _sponsorDsc As String

    <DataMember()>
    Public Property SponsorType() As String
        Get
            Return _sponsorType
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(_sponsorType, value) Then
                ChangeTracker.RecordOriginalValue("SponsorType", _sponsorType)
                _sponsorType = value
                OnPropertyChanged("SponsorType")
            End If
        End Set
    End Property
    Private _sponsorType As String

    <DataMember()>
    Public Property Amount() As Double
        Get
            Return _amount
        End Get
        Set(ByVal value As Double)
            ' Object.Equals boxes both Doubles and uses Double.Equals, which treats NaN as equal
            ' to NaN. Assigning NaN twice therefore does not mark the object Modified a second
            ' time.
            If Not Object.Equals(_amount, value) Then
                ChangeTracker.RecordOriginalValue("Amount", _amount)
                _amount = value
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property
    Private _amount As Double

    <DataMember()>
    Public Property Debtor() As Global.System.Guid
        Get
            Return _debtor
        End Get
        Set(ByVal value As Global.System.Guid)
            If Not Object.Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                ' If the new foreign key differs from the loaded debtor's key, the reference is
                ' dropped so that key and navigation cannot disagree. That assignment runs
                ' FixuptblDebtor, which removes this sponsor from the old debtor's tblSponsors.
                ' For example, with tblDebtor.Debtor = A, setting Debtor = B clears tblDebtor,
                ' while setting Debtor = A keeps it. The check is skipped during deserialization
                ' because members are restored one by one and the reference may not be set yet.
                If Not IsDeserializing Then
                    If Me.tblDebtor IsNot Nothing AndAlso Not Object.Equals(Me.tblDebtor.Debtor, value) Then
                        Me.tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Global.System.Guid

    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                OnPropertyChanged("Archive")
            End If
        End Set
    End Property
    Private _archive As Global.System.Boolean

    <DataMember()>
    Public Property DebtorName() As String
        Get
            Return _DebtorName
        End Get
        Set(ByVal value As String)
            ' This setter records no original value and raises no notification, so a change here
            ' never marks the entity Modified. DebtorName is also absent from
            ' GetDataboundProperties.
            _DebtorName = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _DebtorName As Global.System.String

#End Region

#Region "Navigation Properties"

    <DataMember()>
    Public Property tblGroupMemberBillingPeriods() As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            ' The handler is attached once, when the collection is created, so Add and Remove on
            ' the returned instance always run the fixup below.
            If _tblGroupMemberBillingPeriods Is Nothing Then
                _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)()
                AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
        Set(ByVal value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                ' A collection can be replaced only while tracking is off, for example while the
                ' serializer fills the object. Replacing it runs no fixup for the items it already
                ' holds.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                ' The handler moves from the old collection to the new one, so edits to a
                ' discarded collection no longer affect this sponsor.
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                _tblGroupMemberBillingPeriods = value
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, AddressOf FixuptblGroupMemberBillingPeriods
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
            End If
        End Set
    End Property
    Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)

    <DataMember()>
    Public Property tblSubscriptionApplications() As TrackableCollection(Of tblSubscriptionApplication)
        Get
            ' This uses the same lazy-creation and handler wiring as tblGroupMemberBillingPeriods,
            ' here with FixuptblSubscriptionApplications.
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)()
                AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionApplication))
            If Not ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, AddressOf FixuptblSubscriptionApplications
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)

    <DataMember()>
    Public Property tblSubscriptionMemberBillingPeriods() As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            ' This uses the same lazy-creation and handler wiring as the other collections, here
            ' with FixuptblSubscriptionMemberBillingPeriods.
            If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                _tblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)()
                AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
            End If
            Return _tblSubscriptionMemberBillingPeriods
        End Get
        Set(ByVal value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not ReferenceEquals(_tblSubscriptionMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If

                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                _tblSubscriptionMemberBillingPeriods = value
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, AddressOf FixuptblSubscriptionMemberBillingPeriods
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
            End If
        End Set
    End Property
    Private _tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)

    <DataMember()>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(ByVal value As tblDebtor)
            If Not ReferenceEquals(_tblDebtor, value) Then
                ' The old reference is captured before assignment because FixuptblDebtor needs it
                ' to detach this sponsor from the previous debtor's collection.
                Dim previousValue As tblDebtor = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

#End Region

#Region "ChangeTracking"

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Added and Deleted are kept as they are, and any other state becomes Modified. The state
        ' change here does not check ChangeTrackingEnabled.
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Changes to navigation properties only notify listeners and leave the state alone.
    ''' Relationship changes are recorded through the fixup methods instead.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' NonSerialized affects only binary serialization. The ChangeTracker property below is a
    ''' DataMember, so data-contract serialization still carries the tracker.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The tracker is created on first access and subscribed right away, so a move to
            ' Deleted always reaches HandleObjectStateChanging.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(ByVal value As ObjectChangeTracker)
            ' When a tracker is replaced, the subscription moves with it, so the discarded tracker
            ' can no longer clear this object's navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
        ' On a move to Deleted, ClearNavigationProperties detaches the related entities so that
        ' the deleted sponsor stops holding them.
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
    ''' The flag is set before any member is restored. The Debtor setter and all fixup methods then
    ''' skip cross-object work while the graph is only partly built.
    ''' </summary>
    <OnDeserializing()> _
    Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()> _
    Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
        ' After deserialization the flag is cleared and tracking is switched on, so a received or
        ' cloned sponsor starts recording changes immediately.
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Each collection is emptied, and setting tblDebtor to Nothing runs FixuptblDebtor, which
    ''' removes this sponsor from the debtor's tblSponsors.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblGroupMemberBillingPeriods.Clear()
        tblSubscriptionApplications.Clear()
        tblSubscriptionMemberBillingPeriods.Clear()
        Me.tblDebtor = Nothing
    End Sub

#End Region

#Region "Fixup"

    ''' <summary>
    ''' The steps run in this order: detach from the old debtor, attach to the new one, copy its key
    ''' into Debtor, then record the change. The copied key equals tblDebtor.Debtor, so the Debtor
    ''' setter keeps the reference.
    ''' </summary>
    Private Sub FixuptblDebtor(ByVal previousValue As tblDebtor)
        If IsDeserializing Then
            Return
        End If

        ' The Contains check skips the removal when the old debtor's collection no longer holds
        ' this sponsor, for example when the debtor side started the change.
        If previousValue IsNot Nothing AndAlso previousValue.tblSponsors.Contains(Me) Then
            previousValue.tblSponsors.Remove(Me)
        End If

        If Me.tblDebtor IsNot Nothing Then
            ' The Contains check prevents a duplicate entry. Together with the setter's
            ' ReferenceEquals guard, it stops the debtor's collection fixup from recursing back
            ' into this setter.
            If Not Me.tblDebtor.tblSponsors.Contains(Me) Then
                Me.tblDebtor.tblSponsors.Add(Me)
            End If

            Debtor = Me.tblDebtor.Debtor
        End If

        If ChangeTracker.ChangeTrackingEnabled Then
            ' Returning to the recorded original cancels the change. For example, a sponsor loaded
            ' with debtor X and set to Y records X; setting it back to X finds the entry X equal
            ' to the current reference and removes it, leaving no recorded change.
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso ChangeTracker.OriginalValues("tblDebtor") Is Me.tblDebtor Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            ' A newly attached debtor is put under tracking, so later edits to it are captured as
            ' well.
            If Me.tblDebtor IsNot Nothing AndAlso Not Me.tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                Me.tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For added items, the handler points each child at this sponsor and, while tracking, starts
    ''' the child's tracking and records the addition. For removed items, it clears the child's
    ''' back-reference only if it still points here, so a child already moved to another sponsor
    ''' keeps its new parent. The removal is recorded either way.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.NewItems
                item.tblSponsor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblGroupMemberBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblSponsor, Me) Then
                    item.tblSponsor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same add and remove fixup as FixuptblGroupMemberBillingPeriods to subscription
    ''' applications, under their own collection name.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.NewItems
                item.tblSponsor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionApplication In e.OldItems
                If ReferenceEquals(item.tblSponsor, Me) Then
                    item.tblSponsor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same add and remove fixup again, for subscription member billing periods.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriods(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.NewItems
                item.tblSponsor = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If

        If e.OldItems IsNot Nothing Then
            For Each item As tblSubscriptionMemberBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblSponsor, Me) Then
                    item.tblSponsor = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", item)
                End If
            Next
        End If
    End Sub

#End Region

    Public Sub New()
        ' Values are assigned through the setters rather than the fields, so each one passes
        ' through the change-tracking path. Amount = 0 equals the field's default, so that setter
        ' returns without doing anything.
        Sponsor = Guid.NewGuid
        SponsorDsc = ""
        Amount = 0
        Debtor = New Guid
        SponsorType = "P"
        DebtorName = ""
    End Sub

    ''' <summary>
    ''' The record-card description is SponsorDsc and the card ID is the Sponsor key.
    ''' RecordCardIDColumnName names that same property.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return SponsorDsc
        End Get
    End Property

    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Sponsor
        End Get
    End Property

    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Sponsor"
        End Get
    End Property

    ''' <summary>
    ''' Archive is set through its property, so the change is recorded as an original value and
    ''' marks the entity Modified.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function

    ''' <summary>
    ''' Delete goes through MarkAsDeleted. If that moves the tracker to Deleted,
    ''' HandleObjectStateChanging detaches the related entities.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted()
    End Sub

    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _sponsor
    End Function

    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Sponsor"
    End Function

    ''' <summary>
    ''' The list omits the key Sponsor and the untracked DebtorName, and lists only the scalar
    ''' properties whose setters record original values.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim props As New List(Of String)
        props.Add("SponsorDsc")
        props.Add("SponsorType")
        props.Add("Amount")
        props.Add("Debtor")
        props.Add("Archive")
        Return props
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        ' ToLower makes the match case-insensitive, so "Debtor" and "DEBTOR" both map to
        ' tblDebtor. Any other name returns Nothing, and a Nothing argument throws
        ' NullReferenceException.
        Select Case ForeignKeyPropertyName.ToLower
            Case "debtor"
                Return GetType(tblDebtor)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblSponsors"
    End Function

    Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
        ' Types are matched exactly with Is, so a subclass of a child type returns False. The
        ' debtor is a single reference and not a collection, so it is not handled here. Add goes
        ' through the collection, so fixup runs as usual.
        Dim t As Type = Entity.GetType
        If t Is GetType(tblGroupMemberBillingPeriod) Then
            tblGroupMemberBillingPeriods.Add(DirectCast(Entity, tblGroupMemberBillingPeriod))
            Return True
        ElseIf t Is GetType(tblSubscriptionApplication) Then
            tblSubscriptionApplications.Add(DirectCast(Entity, tblSubscriptionApplication))
            Return True
        ElseIf t Is GetType(tblSubscriptionMemberBillingPeriod) Then
            tblSubscriptionMemberBillingPeriods.Add(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True means only that the type matched. It is still returned when the entity was not in the
    ''' collection and Remove had nothing to remove.
    ''' </summary>
    Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        Dim t As Type = Entity.GetType
        If t Is GetType(tblGroupMemberBillingPeriod) Then
            tblGroupMemberBillingPeriods.Remove(DirectCast(Entity, tblGroupMemberBillingPeriod))
            Return True
        ElseIf t Is GetType(tblSubscriptionApplication) Then
            tblSubscriptionApplications.Remove(DirectCast(Entity, tblSubscriptionApplication))
            Return True
        ElseIf t Is GetType(tblSubscriptionMemberBillingPeriod) Then
            tblSubscriptionMemberBillingPeriods.Remove(DirectCast(Entity, tblSubscriptionMemberBillingPeriod))
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        ' The round-trip copies the whole graph reachable from this sponsor. IsReference keeps
        ' shared objects shared in the copy, and the ChangeTracker DataMember is copied along with
        ' it. OnDeserializedMethod enables tracking on the clone.
        Dim dataContractSerializer As New Runtime.Serialization.DataContractSerializer(GetType(tblSponsor))
        Using stream As New MemoryStream()
            dataContractSerializer.WriteObject(stream, Me)
            ' The stream is rewound to the start because ReadObject reads from the current
            ' position, which sits at the end after WriteObject.
            stream.Position = 0
            Return DirectCast(dataContractSerializer.ReadObject(stream), tblSponsor)
        End Using
    End Function

End Class
End Namespace
