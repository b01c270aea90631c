' Models one self-tracking record that links a prospectus, an activity, a billing type, a subject
' and up to four activity rates, each as a Guid foreign key paired with a navigation reference,
' plus a child collection of online application lines. Setting a foreign key drops any attached
' reference whose key no longer matches. Setting a reference runs a matching Fixup routine that
' moves this object between the old and new parent's back-collections, copies the parent's key
' into the foreign key and records the previous reference in the ChangeTracker. An IsDeserializing
' flag, set and cleared by the serializer callbacks, suspends all of this cross-wiring while an
' object is rebuilt and then switches tracking on. Moving the tracker to Deleted clears every
' reference and empties the child collection.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    '''<summary>
    ''' No Metadata Documentation available.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    <KnownType(GetType(tblActivity))>
    <KnownType(GetType(tblBillingType))>
    <KnownType(GetType(tblLiveProspectu))>
    <KnownType(GetType(tblActivityRate))>
    <KnownType(GetType(tblSubject))>
    <KnownType(GetType(tblOnlineApplicationLine))>
    Public Class tblLiveProspectusActivity
        Implements IObjectWithChangeTracker
        Implements INotifyPropertyChanged

        #Region "Primitive Properties"

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ProspectusActivityID() As Global.System.Guid
            Get
                Return _prospectusActivityID
            End Get
            Set(value As Global.System.Guid)
                ' Key property: unlike the other scalars, no original value is recorded before the
                ' change, so the tracker holds no earlier key.
                If _prospectusActivityID <> value Then
                    ' A key may change only while tracking is off or the object is still Added;
                    ' once a tracked object is Unchanged or Modified, any new value throws here
                    ' instead of being stored.
                    If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                        Throw New InvalidOperationException("The property 'ProspectusActivityID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                    End If
                    ' OnPropertyChanged still marks the object Modified unless it is Added or
                    ' Deleted, and raises PropertyChanged for bound listeners.
                    _prospectusActivityID = value
                    OnPropertyChanged("ProspectusActivityID")
                End If
            End Set
        End Property
        Private _prospectusActivityID As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ProspectusID() As Global.System.Guid
            Get
                Return _prospectusID
            End Get
            Set(value As Global.System.Guid)
                If _prospectusID <> value Then
                    ' The old value is recorded before the field is overwritten, so the tracker
                    ' keeps the value the object had before this edit.
                    ChangeTracker.RecordOriginalValue("ProspectusID", _prospectusID)
                    ' While the serializer is filling the object, the reference may not be set yet
                    ' or may arrive later, so the key-to-reference check is skipped until
                    ' OnDeserializedMethod clears the flag.
                    If Not IsDeserializing Then
                        ' If the attached prospectus carries a different key, the reference is
                        ' dropped so the key and the reference never disagree. Assigning Nothing
                        ' runs FixuptblLiveProspectu, which detaches this object from that
                        ' prospectus's collection; because the reference is then Nothing, that
                        ' fixup does not write ProspectusID back, so there is no recursion.
                        If Me.tblLiveProspectu IsNot Nothing AndAlso Me.tblLiveProspectu.ProspectusID <> value Then
                            Me.tblLiveProspectu = Nothing
                        End If
                    End If
                    ' Assignment comes after the mismatch check so that the check still compares
                    ' against the parent's key rather than the half-updated state.
                    _prospectusID = value
                    OnPropertyChanged("ProspectusID")
                End If
            End Set
        End Property
        Private _prospectusID As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property Activity() As Global.System.Guid
            Get
                Return _activity
            End Get
            Set(value As Global.System.Guid)
                If _activity <> value Then
                    ' Same pattern as ProspectusID: record the old key, drop a mismatched
                    ' tblActivity reference unless deserializing, then store and notify.
                    ChangeTracker.RecordOriginalValue("Activity", _activity)
                    If Not IsDeserializing Then
                        If Me.tblActivity IsNot Nothing AndAlso Me.tblActivity.Activity <> value Then
                            Me.tblActivity = Nothing
                        End If
                    End If
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property
        Private _activity As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property BillingType() As Global.System.Guid
            Get
                Return _billingType
            End Get
            Set(value As Global.System.Guid)
                If _billingType <> value Then
                    ' Same pattern for the billing type key and its tblBillingType reference.
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    If Not IsDeserializing Then
                        If Me.tblBillingType IsNot Nothing AndAlso Me.tblBillingType.BillingType <> value Then
                            Me.tblBillingType = Nothing
                        End If
                    End If
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        Private _billingType As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate1() As Global.System.Guid
            Get
                Return _activityRate1
            End Get
            Set(value As Global.System.Guid)
                If _activityRate1 <> value Then
                    ' The first rate key is a non-nullable Guid; it is tied to
                    ' tblActivityRateByActivityRate1 and compared with that rate's ActivityRate
                    ' value.
                    ChangeTracker.RecordOriginalValue("ActivityRate1", _activityRate1)
                    If Not IsDeserializing Then
                        If tblActivityRateByActivityRate1 IsNot Nothing AndAlso tblActivityRateByActivityRate1.ActivityRate <> value Then
                            tblActivityRateByActivityRate1 = Nothing
                        End If
                    End If
                    _activityRate1 = value
                    OnPropertyChanged("ActivityRate1")
                End If
            End Set
        End Property
        Private _activityRate1 As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate2() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _activityRate2
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                ' Object.Equals is used because VB's <> on two Nullable values yields Nothing when
                ' either side is Nothing, which If treats as False. For example, going from
                ' Nothing to a Guid would look unchanged with <>, but Object.Equals(Nothing, boxed
                ' Guid) is False, so the change is recorded.
                If Not Object.Equals(_activityRate2, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRate2", _activityRate2)
                    If Not IsDeserializing Then
                        ' When the new value is Nothing, Object.Equals against the rate's Guid is
                        ' False, so any attached rate is dropped; clearing the key therefore also
                        ' clears the reference.
                        If tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not Object.Equals(tblActivityRateByActivityRate2.ActivityRate, value) Then
                            tblActivityRateByActivityRate2 = Nothing
                        End If
                    End If
                    _activityRate2 = value
                    OnPropertyChanged("ActivityRate2")
                End If
            End Set
        End Property
        Private _activityRate2 As Global.System.Nullable(Of Global.System.Guid)

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate3() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _activityRate3
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                If Not Object.Equals(_activityRate3, value) Then
                    ' Same nullable handling as ActivityRate2, for the third rate slot and its own
                    ' reference.
                    ChangeTracker.RecordOriginalValue("ActivityRate3", _activityRate3)
                    If Not IsDeserializing Then
                        If tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not Object.Equals(tblActivityRateByActivityRate3.ActivityRate, value) Then
                            tblActivityRateByActivityRate3 = Nothing
                        End If
                    End If
                    _activityRate3 = value
                    OnPropertyChanged("ActivityRate3")
                End If
            End Set
        End Property
        Private _activityRate3 As Global.System.Nullable(Of Global.System.Guid)

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRate4() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return _activityRate4
            End Get
            Set(value As Global.System.Nullable(Of Global.System.Guid))
                If Not Object.Equals(_activityRate4, value) Then
                    ' Same nullable handling for the fourth rate slot and
                    ' tblActivityRateByActivityRate4.
                    ChangeTracker.RecordOriginalValue("ActivityRate4", _activityRate4)
                    If Not IsDeserializing Then
                        If tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not Object.Equals(tblActivityRateByActivityRate4.ActivityRate, value) Then
                            tblActivityRateByActivityRate4 = Nothing
                        End If
                    End If
                    _activityRate4 = value
                    OnPropertyChanged("ActivityRate4")
                End If
            End Set
        End Property
        Private _activityRate4 As Global.System.Nullable(Of Global.System.Guid)

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property Subject() As Global.System.Guid
            Get
                Return _subject
            End Get
            Set(value As Global.System.Guid)
                If _subject <> value Then
                    ' Same pattern for the subject key and its tblSubject reference.
                    ChangeTracker.RecordOriginalValue("Subject", _subject)
                    If Not IsDeserializing Then
                        If Me.tblSubject IsNot Nothing AndAlso Me.tblSubject.Subject <> value Then
                            Me.tblSubject = Nothing
                        End If
                    End If
                    _subject = value
                    OnPropertyChanged("Subject")
                End If
            End Set
        End Property
        Private _subject As Global.System.Guid

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(value As Boolean)
                If _active <> value Then
                    ' Plain flag with no related reference: record the original, store and mark
                    ' the object Modified.
                    ChangeTracker.RecordOriginalValue("Active", _active)
                    _active = value
                    OnPropertyChanged("Active")
                End If
            End Set
        End Property
        Private _active As Boolean

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property HireAvailable() As Boolean
            Get
                Return _hireAvailable
            End Get
            Set(value As Boolean)
                If _hireAvailable <> value Then
                    ' Plain flag handled exactly like Active.
                    ChangeTracker.RecordOriginalValue("HireAvailable", _hireAvailable)
                    _hireAvailable = value
                    OnPropertyChanged("HireAvailable")
                End If
            End Set
        End Property
        Private _hireAvailable As Boolean

        #End Region

        #Region "Navigation Properties"

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblActivity() As tblActivity
            Get
                Return _tblActivity
            End Get
            Set(value As tblActivity)
                ' Only a different instance counts as a change; assigning the same object again
                ' does nothing and records nothing.
                If Not Object.ReferenceEquals(_tblActivity, value) Then
                    ' The previous parent is kept so the fixup can remove this object from that
                    ' parent's collection.
                    Dim previousValue As tblActivity = _tblActivity
                    _tblActivity = value
                    ' The field is assigned before the fixup because FixuptblActivity reads the
                    ' new parent through the property.
                    FixuptblActivity(previousValue)
                    ' Navigation changes only notify; any Modified state comes from the Activity
                    ' setter that the fixup calls.
                    OnNavigationPropertyChanged("tblActivity")
                End If
            End Set
        End Property
        Private _tblActivity As tblActivity

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblBillingType() As tblBillingType
            Get
                Return _tblBillingType
            End Get
            Set(value As tblBillingType)
                If Not Object.ReferenceEquals(_tblBillingType, value) Then
                    Dim previousValue As tblBillingType = _tblBillingType
                    _tblBillingType = value
                    ' Same ordering as tblActivity: swap the field, fix up both parents, then
                    ' notify.
                    FixuptblBillingType(previousValue)
                    OnNavigationPropertyChanged("tblBillingType")
                End If
            End Set
        End Property
        Private _tblBillingType As tblBillingType

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblLiveProspectu() As tblLiveProspectu
            Get
                Return _tblLiveProspectu
            End Get
            Set(value As tblLiveProspectu)
                If Not Object.ReferenceEquals(_tblLiveProspectu, value) Then
                    Dim previousValue As tblLiveProspectu = _tblLiveProspectu
                    _tblLiveProspectu = value
                    ' Fixup copies the prospectus key into ProspectusID, which keeps this
                    ' reference because the keys now match.
                    FixuptblLiveProspectu(previousValue)
                    OnNavigationPropertyChanged("tblLiveProspectu")
                End If
            End Set
        End Property
        Private _tblLiveProspectu As tblLiveProspectu

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRateByActivityRate1() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate1
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRateByActivityRate1, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate1
                    _tblActivityRateByActivityRate1 = value
                    ' Rate 1 uses its own back-collection on tblActivityRate, so an activity can
                    ' sit under four different rates without the slots colliding.
                    FixuptblActivityRateByActivityRate1(previousValue)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate1")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate1 As tblActivityRate

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRateByActivityRate2() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate2
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRateByActivityRate2, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate2
                    _tblActivityRateByActivityRate2 = value
                    ' Passing False for skipKeys means that clearing this reference also sets
                    ' ActivityRate2 to Nothing. The ActivityRate2 setter then sees a Nothing
                    ' reference and does not call back into this setter.
                    FixuptblActivityRateByActivityRate2(previousValue, False)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate2")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate2 As tblActivityRate

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRateByActivityRate3() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate3
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRateByActivityRate3, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate3
                    _tblActivityRateByActivityRate3 = value
                    ' Same as rate 2: clearing the reference also clears ActivityRate3.
                    FixuptblActivityRateByActivityRate3(previousValue, False)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate3")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate3 As tblActivityRate

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblActivityRateByActivityRate4() As tblActivityRate
            Get
                Return _tblActivityRateByActivityRate4
            End Get
            Set(value As tblActivityRate)
                If Not Object.ReferenceEquals(_tblActivityRateByActivityRate4, value) Then
                    Dim previousValue As tblActivityRate = _tblActivityRateByActivityRate4
                    _tblActivityRateByActivityRate4 = value
                    ' Same as rate 2: clearing the reference also clears ActivityRate4.
                    FixuptblActivityRateByActivityRate4(previousValue, False)
                    OnNavigationPropertyChanged("tblActivityRateByActivityRate4")
                End If
            End Set
        End Property
        Private _tblActivityRateByActivityRate4 As tblActivityRate

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblSubject() As tblSubject
            Get
                Return _tblSubject
            End Get
            Set(value As tblSubject)
                If Not Object.ReferenceEquals(_tblSubject, value) Then
                    Dim previousValue As tblSubject = _tblSubject
                    _tblSubject = value
                    ' Fixup copies the subject key; if the value is Nothing, the Subject key is
                    ' left unchanged.
                    FixuptblSubject(previousValue)
                    OnNavigationPropertyChanged("tblSubject")
                End If
            End Set
        End Property
        Private _tblSubject As tblSubject

        ''' <summary>
        ''' No Metadata Documentation available.
        ''' </summary>
        <DataMember()>
        Public Property tblOnlineApplicationLines() As TrackableCollection(Of tblOnlineApplicationLine)
            Get
                ' The collection is created on first read with the fixup handler attached, so
                ' every Add or Remove on it wires the child's back-reference.
                If _tblOnlineApplicationLines Is Nothing Then
                    _tblOnlineApplicationLines = New TrackableCollection(Of tblOnlineApplicationLine)()
                    AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                End If
                Return _tblOnlineApplicationLines
            End Get
            Set(value As TrackableCollection(Of tblOnlineApplicationLine))
                If Not Object.ReferenceEquals(_tblOnlineApplicationLines, value) Then
                    ' Swapping in a whole new collection is refused while tracking is on, because
                    ' the tracker would not see the items that were replaced.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If

                    ' The handler moves from the old collection to the new one, so edits to a
                    ' discarded collection no longer affect this object.
                    If _tblOnlineApplicationLines IsNot Nothing Then
                        RemoveHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    _tblOnlineApplicationLines = value
                    If _tblOnlineApplicationLines IsNot Nothing Then
                        AddHandler _tblOnlineApplicationLines.CollectionChanged, AddressOf FixuptblOnlineApplicationLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineApplicationLines")
                End If
            End Set
        End Property
        Private _tblOnlineApplicationLines As TrackableCollection(Of tblOnlineApplicationLine)

        #End Region

        #Region "ChangeTracking"

        #Region "INotifyPropertyChanged Members"

        ''' <summary>
        ''' Private event that implements INotifyPropertyChanged; outside code subscribes to it
        ''' through the interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As [String])
            ' A scalar edit moves Unchanged or Modified objects to Modified. Added and Deleted are
            ' preserved, so a new object stays Added and a deleted one stays Deleted.
            If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
                ChangeTracker.State = ObjectState.Modified
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Navigation changes raise the event without touching the tracker state.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        #End Region

        #Region "IObjectWithChangeTracker Members"

        ''' <summary>
        ''' ObjectChangeTracker is mainatined per object and is resposible for tracking 
        ''' add, attach and property change Changes
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The tracker is created lazily, so the first setter call, even from a
                ' constructor, creates it and hooks the state-change handler.
                If _changeTracker Is Nothing Then
                    _changeTracker = New ObjectChangeTracker()
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return _changeTracker
            End Get
            Set(value As ObjectChangeTracker)
                ' The handler is moved to any replacement tracker, so the delete cascade follows
                ' whichever tracker is current; assigning Nothing just unhooks it.
                If Not _changeTracker Is Nothing Then
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                _changeTracker = value
                If Not _changeTracker Is Nothing Then
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' Excluded from binary serialization only; the tracker still travels through the
        ''' DataMember on the ChangeTracker property.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
            ' Only a transition to Deleted reacts: every reference is cleared and the child list
            ' is emptied, detaching this object from all related objects.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub

        #End Region

        ''' <summary>
        ''' Returns true, if we are currently hydrating a object coming from a channel
        ''' </summary>   
        Protected Property IsDeserializing As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(value As Boolean)
                _isDeserializing = value
            End Set
        End Property
        Private _isDeserializing As Boolean

        #Region "IExtendedDataObject Members"

        ''' <summary>
        '''  Will be called from the DataContractSerializer before deserialization begins
        ''' </summary>
        ''' <param name="context"></param>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(context As System.Runtime.Serialization.StreamingContext)
            ' While True, each foreign key setter skips its reference check and each Fixup returns
            ' at once, so members can be filled in any order without rewriting one another.
            IsDeserializing = True
        End Sub

        ''' <summary>
        ''' Will be called from the DataContractSerializer after deserialization is finished
        ''' </summary>
        ''' <param name="context"></param>
        <OnDeserialized()>
        Public Sub OnDeserializedMethod(context As System.Runtime.Serialization.StreamingContext)
            ' The flag is cleared before tracking is enabled, so edits made after deserialization
            ' go through both fixups and tracking.
            IsDeserializing = False
            ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        Protected Overridable Sub ClearNavigationProperties()
            ' Each assignment runs its fixup, detaching from that parent. Rates 2 to 4 also clear
            ' their nullable keys; the other keys keep their values.
            Me.tblActivity = Nothing
            Me.tblBillingType = Nothing
            Me.tblLiveProspectu = Nothing
            Me.tblActivityRateByActivityRate1 = Nothing
            Me.tblActivityRateByActivityRate2 = Nothing
            Me.tblActivityRateByActivityRate3 = Nothing
            Me.tblActivityRateByActivityRate4 = Nothing
            Me.tblSubject = Nothing
            ' Goes through the getter, so a collection is created if none exists before it is
            ' emptied.
            Me.tblOnlineApplicationLines.Clear()
        End Sub

        #End Region

        #End Region

        #Region "Association Fixup"

        Private Sub FixuptblActivity(previousValue As tblActivity)
            ' During deserialization both ends are restored from the stream, so no cross-wiring is
            ' done here.
            If IsDeserializing Then
                Return
            End If

            ' Leaves the old activity's back-collection, so the object is not listed under two
            ' activities.
            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivities.Contains(Me) Then
                previousValue.tblLiveProspectusActivities.Remove(Me)
            End If

            If tblActivity IsNot Nothing Then
                ' The Contains check avoids adding this object twice when the parent's collection
                ' already holds it.
                If Not tblActivity.tblLiveProspectusActivities.Contains(Me) Then
                    tblActivity.tblLiveProspectusActivities.Add(Me)
                End If

                ' Copies the parent's key; the Activity setter then finds tblActivity.Activity
                ' equal to the new value and keeps the reference. When the new reference is
                ' Nothing, Activity keeps its last value.
                Activity = tblActivity.Activity
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                ' Reverting to the recorded original cancels the change. For example, going from
                ' activity A to B records A; setting A again finds A stored, and A Is the current
                ' value, so the entry is removed instead of recording B.
                If ChangeTracker.OriginalValues.ContainsKey("tblActivity") AndAlso ChangeTracker.OriginalValues("tblActivity") Is tblActivity Then
                    ChangeTracker.OriginalValues.Remove("tblActivity")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivity", previousValue)
                End If
                ' A newly attached parent begins tracking as well, so its own changes are captured
                ' alongside this object's.
                If tblActivity IsNot Nothing AndAlso Not tblActivity.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivity.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps as FixuptblActivity, applied to the billing type and its
        ''' tblLiveProspectusActivities collection.
        ''' </summary>
        Private Sub FixuptblBillingType(previousValue As tblBillingType)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivities.Contains(Me) Then
                previousValue.tblLiveProspectusActivities.Remove(Me)
            End If

            If tblBillingType IsNot Nothing Then
                If Not tblBillingType.tblLiveProspectusActivities.Contains(Me) Then
                    tblBillingType.tblLiveProspectusActivities.Add(Me)
                End If

                BillingType = tblBillingType.BillingType
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso ChangeTracker.OriginalValues("tblBillingType") Is tblBillingType Then
                    ChangeTracker.OriginalValues.Remove("tblBillingType")
                Else
                    ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
                End If
                If tblBillingType IsNot Nothing AndAlso Not tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                    tblBillingType.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps for the prospectus; this is the fixup that keeps ProspectusID aligned with
        ''' the attached prospectus.
        ''' </summary>
        Private Sub FixuptblLiveProspectu(previousValue As tblLiveProspectu)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivities.Contains(Me) Then
                previousValue.tblLiveProspectusActivities.Remove(Me)
            End If

            If tblLiveProspectu IsNot Nothing Then
                If Not tblLiveProspectu.tblLiveProspectusActivities.Contains(Me) Then
                    tblLiveProspectu.tblLiveProspectusActivities.Add(Me)
                End If

                ProspectusID = tblLiveProspectu.ProspectusID
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblLiveProspectu") AndAlso ChangeTracker.OriginalValues("tblLiveProspectu") Is tblLiveProspectu Then
                    ChangeTracker.OriginalValues.Remove("tblLiveProspectu")
                Else
                    ChangeTracker.RecordOriginalValue("tblLiveProspectu", previousValue)
                End If
                If tblLiveProspectu IsNot Nothing AndAlso Not tblLiveProspectu.ChangeTracker.ChangeTrackingEnabled Then
                    tblLiveProspectu.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps for rate slot 1. There is no skipKeys parameter, so clearing this reference
        ''' leaves ActivityRate1 unchanged.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate1(previousValue As tblActivityRate)
            If IsDeserializing Then
                Return
            End If

            ' Uses the slot-1 collection on the rate, separate from the slot 2 to 4 collections.
            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivityByActivityRate1.Contains(Me) Then
                previousValue.tblLiveProspectusActivityByActivityRate1.Remove(Me)
            End If

            If tblActivityRateByActivityRate1 IsNot Nothing Then
                If Not tblActivityRateByActivityRate1.tblLiveProspectusActivityByActivityRate1.Contains(Me) Then
                    tblActivityRateByActivityRate1.tblLiveProspectusActivityByActivityRate1.Add(Me)
                End If

                ActivityRate1 = tblActivityRateByActivityRate1.ActivityRate
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate1") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate1") Is tblActivityRateByActivityRate1 Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate1")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate1", previousValue)
                End If
                If tblActivityRateByActivityRate1 IsNot Nothing AndAlso Not tblActivityRateByActivityRate1.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRateByActivityRate1.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Like slot 1, but the nullable key is also cleared when the reference is removed, unless
        ''' skipKeys is True.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate2(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivityByActivityRate2.Contains(Me) Then
                previousValue.tblLiveProspectusActivityByActivityRate2.Remove(Me)
            End If

            If tblActivityRateByActivityRate2 IsNot Nothing Then
                If Not tblActivityRateByActivityRate2.tblLiveProspectusActivityByActivityRate2.Contains(Me) Then
                    tblActivityRateByActivityRate2.tblLiveProspectusActivityByActivityRate2.Add(Me)
                End If

                ActivityRate2 = tblActivityRateByActivityRate2.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate2 = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate2") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate2") Is tblActivityRateByActivityRate2 Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate2")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate2", previousValue)
                End If
                If tblActivityRateByActivityRate2 IsNot Nothing AndAlso Not tblActivityRateByActivityRate2.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRateByActivityRate2.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Slot 3 counterpart of FixuptblActivityRateByActivityRate2, using the slot-3
        ''' back-collection.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate3(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivityByActivityRate3.Contains(Me) Then
                previousValue.tblLiveProspectusActivityByActivityRate3.Remove(Me)
            End If

            If tblActivityRateByActivityRate3 IsNot Nothing Then
                If Not tblActivityRateByActivityRate3.tblLiveProspectusActivityByActivityRate3.Contains(Me) Then
                    tblActivityRateByActivityRate3.tblLiveProspectusActivityByActivityRate3.Add(Me)
                End If

                ActivityRate3 = tblActivityRateByActivityRate3.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate3 = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate3") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate3") Is tblActivityRateByActivityRate3 Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate3")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate3", previousValue)
                End If
                If tblActivityRateByActivityRate3 IsNot Nothing AndAlso Not tblActivityRateByActivityRate3.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRateByActivityRate3.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Slot 4 counterpart, using the slot-4 back-collection.
        ''' </summary>
        Private Sub FixuptblActivityRateByActivityRate4(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivityByActivityRate4.Contains(Me) Then
                previousValue.tblLiveProspectusActivityByActivityRate4.Remove(Me)
            End If

            If tblActivityRateByActivityRate4 IsNot Nothing Then
                If Not tblActivityRateByActivityRate4.tblLiveProspectusActivityByActivityRate4.Contains(Me) Then
                    tblActivityRateByActivityRate4.tblLiveProspectusActivityByActivityRate4.Add(Me)
                End If

                ActivityRate4 = tblActivityRateByActivityRate4.ActivityRate
            ElseIf Not skipKeys Then
                ActivityRate4 = Nothing
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblActivityRateByActivityRate4") AndAlso ChangeTracker.OriginalValues("tblActivityRateByActivityRate4") Is tblActivityRateByActivityRate4 Then
                    ChangeTracker.OriginalValues.Remove("tblActivityRateByActivityRate4")
                Else
                    ChangeTracker.RecordOriginalValue("tblActivityRateByActivityRate4", previousValue)
                End If
                If tblActivityRateByActivityRate4 IsNot Nothing AndAlso Not tblActivityRateByActivityRate4.ChangeTracker.ChangeTrackingEnabled Then
                    tblActivityRateByActivityRate4.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same steps for the subject; clearing the reference leaves the Subject key unchanged.
        ''' </summary>
        Private Sub FixuptblSubject(previousValue As tblSubject)
            If IsDeserializing Then
                Return
            End If

            If previousValue IsNot Nothing AndAlso previousValue.tblLiveProspectusActivities.Contains(Me) Then
                previousValue.tblLiveProspectusActivities.Remove(Me)
            End If

            If tblSubject IsNot Nothing Then
                If Not tblSubject.tblLiveProspectusActivities.Contains(Me) Then
                    tblSubject.tblLiveProspectusActivities.Add(Me)
                End If

                Subject = tblSubject.Subject
            End If

            If ChangeTracker.ChangeTrackingEnabled Then
                If ChangeTracker.OriginalValues.ContainsKey("tblSubject") AndAlso ChangeTracker.OriginalValues("tblSubject") Is tblSubject Then
                    ChangeTracker.OriginalValues.Remove("tblSubject")
                Else
                    ChangeTracker.RecordOriginalValue("tblSubject", previousValue)
                End If
                If tblSubject IsNot Nothing AndAlso Not tblSubject.ChangeTracker.ChangeTrackingEnabled Then
                    tblSubject.StartTracking()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handler for the child collection: added lines point back to this object, and removed
        ''' lines are released.
        ''' </summary>
        Private Sub FixuptblOnlineApplicationLines(sender As Object, e As Global.System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            If IsDeserializing Then
                Return
            End If

            If e.NewItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.NewItems
                    ' Setting the child's reference makes that line's own fixup run, so both sides
                    ' agree whichever end was edited.
                    item.tblLiveProspectusActivity = Me
                    ' Additions are logged only while this object tracks; an untracked child
                    ' begins tracking first, so its own state is kept too.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        If Not item.ChangeTracker.ChangeTrackingEnabled Then
                            item.StartTracking()
                        End If
                        ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If

            If e.OldItems IsNot Nothing Then
                For Each item As tblOnlineApplicationLine In e.OldItems
                    ' A removed line is released only if it still points here, so a line already
                    ' moved to another activity keeps its new parent.
                    If ReferenceEquals(item.tblLiveProspectusActivity, Me) Then
                        item.tblLiveProspectusActivity = Nothing
                    End If
                    ' The removal is logged even when the child's reference had already changed
                    ' elsewhere.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineApplicationLines", item)
                    End If
                Next
            End If
        End Sub

        #End Region

        #Region "Constructors"

        ''' <summary>
        ''' Initializes a new tblLiveProspectusActivity object.
        ''' </summary>
        Public Sub New(ProspectusID As Guid)
            ' A fresh key is assigned first. The other assignments set the default Guid; on a new
            ' object the fields already hold that default, so those setters compare equal and do
            ' nothing.
            Me.ProspectusActivityID = Guid.NewGuid()
            ' Runs the full ProspectusID setter, recording the prior value and updating the
            ' tracker state; no prospectus reference is attached yet, so nothing is dropped.
            Me.ProspectusID = ProspectusID
            Me.Activity = Nothing
            Me.BillingType = Nothing
            Me.ActivityRate1 = Nothing
            Me.ActivityRate2 = Nothing
            Me.ActivityRate3 = Nothing
            Me.ActivityRate4 = Nothing
            Me.Subject = Nothing
        End Sub

        Public Sub New()
            ' Same as the other constructor, but the prospectus key is left at the default; the
            ' nullable rate keys stay Nothing.
            Me.ProspectusActivityID = Guid.NewGuid()
            Me.ProspectusID = Nothing
            Me.Activity = Nothing
            Me.BillingType = Nothing
            Me.ActivityRate1 = Nothing
            Me.ActivityRate2 = Nothing
            Me.ActivityRate3 = Nothing
            Me.ActivityRate4 = Nothing
            Me.Subject = Nothing
        End Sub

        ''Function to retrieve the Key Identifier for this Entity
        Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
            ' Reads the backing field directly, so no tracker is created and no event is raised.
            Return Me._prospectusActivityID
        End Function

        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            ' Returns a fixed display label rather than any value taken from the record.
            Return "Live Prospectus Activity"
        End Function

        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' Lists the editable foreign keys and the two flags; the primary key
            ' ProspectusActivityID is not included.
            Dim properties = New List(Of String)
            properties.Add("ProspectusID")
            properties.Add("Activity")
            properties.Add("BillingType")
            properties.Add("ActivityRate1")
            properties.Add("ActivityRate2")
            properties.Add("ActivityRate3")
            properties.Add("ActivityRate4")
            properties.Add("Subject")
            properties.Add("Active")
            properties.Add("HireAvailable")
            Return properties
        End Function

        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' Matching ignores case through ToLower. All four rate keys map to tblActivityRate,
            ' and "prospectusid" maps to tblLiveProspectu.
            Select Case ForeignKeyPropertyName.ToLower()
                Case "activity"
                    Return GetType(Models.tblActivity)
                Case "billingtype"
                    Return GetType(Models.tblBillingType)
                Case "prospectusid"
                    Return GetType(Models.tblLiveProspectu)
                Case "activityrate1"
                    Return GetType(Models.tblActivityRate)
                Case "activityrate2"
                    Return GetType(Models.tblActivityRate)
                Case "activityrate3"
                    Return GetType(Models.tblActivityRate)
                Case "activityrate4"
                    Return GetType(Models.tblActivityRate)
                Case "subject"
                    Return GetType(Models.tblSubject)
            End Select

            ' Any other name, including the primary key or a flag, yields Nothing.
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return "tblLiveProspectusActivities"
        End Function

        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' The exact runtime type must match, so a subclass of tblOnlineApplicationLine is
            ' rejected. Adding goes through the collection, so the child fixup runs.
            If (Entity.GetType() = GetType(Models.tblOnlineApplicationLine)) Then
                Me.tblOnlineApplicationLines.Add(CType(Entity, Models.tblOnlineApplicationLine))
                Return True
            End If
            Return False
        End Function

        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' True reports only that the type matched; the result of Remove, which says whether
            ' the item was present, is not passed on.
            If (Entity.GetType() = GetType(Models.tblOnlineApplicationLine)) Then
                Me.tblOnlineApplicationLines.Remove(CType(Entity, Models.tblOnlineApplicationLine))
                Return True
            End If
            Return False
        End Function

        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' Makes a deep copy by serializing to memory and reading it back. IsReference:=True
            ' keeps shared and circular references intact, and every DataMember, including the
            ' ChangeTracker, is copied.
            Dim dcs As New DataContractSerializer(GetType(Models.tblLiveProspectusActivity))
            Using ms = New IO.MemoryStream()
                dcs.WriteObject(ms, Me)
                ' The stream must be rewound after writing, or ReadObject would start at the end
                ' and find no data.
                ms.Position = 0
                ' Reading back runs OnDeserializingMethod and OnDeserializedMethod on the copy, so
                ' the clone comes back with tracking enabled.
                Dim obj = dcs.ReadObject(ms)
                Return CType(obj, Models.tblLiveProspectusActivity)
            End Using
        End Function

        #End Region
    End Class
End Namespace
