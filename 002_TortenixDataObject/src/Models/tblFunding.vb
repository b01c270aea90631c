' Holds one funding record as a serializable, self-tracking entity: three editable values keyed by
' a Guid, plus seventeen child collections of records that point back to it. The three descriptive
' setters record original values with an ObjectChangeTracker and mark the entity Modified, while
' collection setters are blocked once tracking is on. Each child collection is created lazily with
' a CollectionChanged handler that stamps added children with this funding, detaches removed ones,
' and records additions and removals when tracking is enabled. DataContractSerializer callbacks
' suspend those handlers while a graph is read back, as Clone does, and switch tracking on
' afterwards; a tracker change to Deleted empties every collection.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace Models
''' <summary>
''' The KnownType entries name the seventeen child types so DataContractSerializer accepts them
''' inside this graph. IsReference:=True writes each object once and refers to it by id afterwards,
''' so cycles and shared references, such as a parent and child that point at each other, round-trip
''' as the same instances.
''' </summary>
<Serializable()>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblActivityRateCharge))>
<KnownType(GetType(tblDLCreditLine))>
<KnownType(GetType(tblDLCreditLineSubmission))>
<KnownType(GetType(tblGroupMemberBillingPeriod))>
<KnownType(GetType(tblOnlineTuitionLine))>
<KnownType(GetType(tblPupilTuitionCredit))>
<KnownType(GetType(tblResourceApplication))>
<KnownType(GetType(tblResourceHireLoanBillingPeriod))>
<KnownType(GetType(tblSubscriptionApplication))>
<KnownType(GetType(tblSubscriptionMemberBillingPeriod))>
<KnownType(GetType(tblCentre))>
<KnownType(GetType(tblGroup))>
<KnownType(GetType(tblSchool))>
<KnownType(GetType(tblPupilBillingPeriod))>
<KnownType(GetType(tblPupil))>
<KnownType(GetType(tblDebtorBillingAdjustment))>
<KnownType(GetType(tblDLInvoiceLine))>
Public Class tblFunding
    Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

#Region "Primitive Properties"

    ''' <summary>
    ''' Key backing field. EntityKey reads it directly, while the only write in this class is in the
    ''' Funding setter, where the key rule is checked.
    ''' </summary>
    Private _funding As Global.System.Guid

    ''' <summary>
    ''' Descriptive backing fields. Each is written only by its property setter, which hands the
    ''' prior value to ChangeTracker before overwriting it.
    ''' </summary>
    Private _fundingDsc As String
    Private _archive As Boolean
    Private _fundingShortDsc As String

#End Region

#Region "Foreign Keys"


#End Region

    ''' <summary>
    ''' Runs for objects created in code, not for instances that DataContractSerializer rebuilds,
    ''' since that serializer skips constructors and takes every value from the stream. Each
    ''' assignment here goes through a setter, so it creates ChangeTracker on first touch, raises
    ''' PropertyChanged and may set the state to Modified unless it is Added or Deleted. Archive is
    ''' not assigned and stays False.
    ''' </summary>
    Public Sub New()
        ' A fresh Guid per instance; the Funding setter accepts it only while tracking is off or
        ' the state is Added.
        Funding = Guid.NewGuid()
        ' The field starts as Nothing, and Object.Equals(Nothing, "") is False, so the setter
        ' records Nothing as the original value and stores an empty string.
        FundingDsc = ""
        FundingShortDsc = ""
    End Sub

#Region "IRecordCard"
    ''' <summary>
    ''' The record card shows the long description FundingDsc, not FundingShortDsc.
    ''' </summary>
    Public ReadOnly Property RecordCardDsc As String Implements IRecordCard.RecordCardDsc
        Get
            Return FundingDsc
        End Get
    End Property

    ''' <summary>
    ''' Same Guid as EntityKey and the Funding property.
    ''' </summary>
    Public ReadOnly Property RecordCardID As Guid Implements IRecordCard.RecordCardID
        Get
            Return Funding
        End Get
    End Property

    ''' <summary>
    ''' Must stay in step with GetRecordKey, which returns the same literal; both give the key
    ''' property's name.
    ''' </summary>
    Public ReadOnly Property RecordCardIDColumnName As String Implements IRecordCard.RecordCardIDColumnName
        Get
            Return "Funding"
        End Get
    End Property

    ''' <summary>
    ''' Routed through the Archive property, so the change is recorded with ChangeTracker and raises
    ''' PropertyChanged; passing the current value does nothing.
    ''' </summary>
    Public Sub SetArchive(Archive As Boolean) Implements IRecordCard.SetArchive
        Me.Archive = Archive
    End Sub

    Public Function GetArchive() As Boolean Implements IRecordCard.GetArchive
        Return Archive
    End Function


#End Region 'IRecordCard

#Region "IObjectWithChangeTracker"
    ''' <summary>
    ''' Only flags the entity through MarkAsDeleted. If the tracker then raises ObjectStateChanging
    ''' with NewState Deleted, HandleObjectStateChanging empties all seventeen child collections.
    ''' </summary>
    Public Sub Delete() Implements IRecordCard.Delete
        Me.MarkAsDeleted
    End Sub
#End Region

    ''' <summary>
    ''' Returns the backing field rather than the Funding property; both hold the same value.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return _funding
    End Function

    ''' <summary>
    ''' Same literal as RecordCardIDColumnName; renaming the key property means updating both.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Funding"
    End Function

    ''' <summary>
    ''' Builds a fresh list on each call, so a caller may change it without affecting later calls.
    ''' The key Funding is left out, and the three names are spelled exactly as the descriptive
    ''' properties.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        GetDataboundProperties = New List(Of String)
        GetDataboundProperties.Add("FundingDsc")
        GetDataboundProperties.Add("Archive")
        GetDataboundProperties.Add("FundingShortDsc")


    End Function

    ''' <summary>
    ''' Lower-cases the name before matching, so a Nothing argument throws NullReferenceException.
    ''' The Select has no Case arms, so every name falls through to Nothing.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
        Dim PropName As String = ForeignKeyPropertyName.ToLower
        Select Case PropName

        End Select
        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return ""
    End Function

    ''' <summary>
    ''' Routes a child entity to the collection for its exact runtime type and reports whether one
    ''' matched. Adding goes through the collection, so the matching fixup handler stamps the
    ''' child's tblFunding with this instance and, when tracking is on, records the addition.
    ''' Example: a tblPupil goes into tblPupils and the call returns True; a tblFunding matches no
    ''' case and returns False.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        ' Select Case compares Type objects with =, so only exact types match; an instance of a
        ' class derived from, say, tblPupil falls to Case Else. A Nothing argument throws
        ' NullReferenceException here.
        Select Case Entity.GetType()
            Case GetType(tblActivityRateCharge)
                ' The argument is typed as the interface; the conversion to the element type
                ' cannot fail here because the Case has already checked the exact type.
                tblActivityRateCharges.Add(Entity)
                Return True

            Case GetType(tblDLCreditLine)
                tblDLCreditLines.Add(Entity)
                Return True

            Case GetType(tblDLCreditLineSubmission)
                tblDLCreditLineSubmissions.Add(Entity)
                Return True

            Case GetType(tblGroupMemberBillingPeriod)
                tblGroupMemberBillingPeriods.Add(Entity)
                Return True

            Case GetType(tblOnlineTuitionLine)
                tblOnlineTuitionLines.Add(Entity)
                Return True

            Case GetType(tblPupilTuitionCredit)
                tblPupilTuitionCredits.Add(Entity)
                Return True

            Case GetType(tblResourceApplication)
                tblResourceApplications.Add(Entity)
                Return True

            Case GetType(tblResourceHireLoanBillingPeriod)
                tblResourceHireLoanBillingPeriods.Add(Entity)
                Return True

            Case GetType(tblSubscriptionApplication)
                tblSubscriptionApplications.Add(Entity)
                Return True

            Case GetType(tblSubscriptionMemberBillingPeriod)
                tblSubscriptionMemberBillingPeriods.Add(Entity)
                Return True

            Case GetType(tblCentre)
                tblCentres.Add(Entity)
                Return True

            Case GetType(tblGroup)
                tblGroups.Add(Entity)
                Return True

            Case GetType(tblSchool)
                tblSchools.Add(Entity)
                Return True

            Case GetType(tblPupilBillingPeriod)
                tblPupilBillingPeriods.Add(Entity)
                Return True

            Case GetType(tblPupil)
                tblPupils.Add(Entity)
                Return True

            Case GetType(tblDebtorBillingAdjustment)
                tblDebtorBillingAdjustments.Add(Entity)
                Return True

            Case GetType(tblDLInvoiceLine)
                tblDLInvoiceLines.Add(Entity)
                Return True

            ' Unknown types leave every collection untouched.
            Case Else
                Return False

        End Select
    End Function
    ''' <summary>
    ''' Mirrors AddEntityToCollection. A matched type returns True whether or not the entity was in
    ''' the collection, since the Remove result is not used. When it was present, the fixup handler
    ''' clears the child's tblFunding if it still refers to this instance and records the removal
    ''' while tracking is on.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Exact-type matching as in AddEntityToCollection; Nothing throws here as well.
        Select Case Entity.GetType()
            Case GetType(tblActivityRateCharge)
                tblActivityRateCharges.Remove(Entity)
                Return True

            Case GetType(tblDLCreditLine)
                tblDLCreditLines.Remove(Entity)
                Return True

            Case GetType(tblDLCreditLineSubmission)
                tblDLCreditLineSubmissions.Remove(Entity)
                Return True

            Case GetType(tblGroupMemberBillingPeriod)
                tblGroupMemberBillingPeriods.Remove(Entity)
                Return True

            Case GetType(tblOnlineTuitionLine)
                tblOnlineTuitionLines.Remove(Entity)
                Return True

            Case GetType(tblPupilTuitionCredit)
                tblPupilTuitionCredits.Remove(Entity)
                Return True

            Case GetType(tblResourceApplication)
                tblResourceApplications.Remove(Entity)
                Return True

            Case GetType(tblResourceHireLoanBillingPeriod)
                tblResourceHireLoanBillingPeriods.Remove(Entity)
                Return True

            Case GetType(tblSubscriptionApplication)
                tblSubscriptionApplications.Remove(Entity)
                Return True

            Case GetType(tblSubscriptionMemberBillingPeriod)
                tblSubscriptionMemberBillingPeriods.Remove(Entity)
                Return True

            Case GetType(tblCentre)
                tblCentres.Remove(Entity)
                Return True

            Case GetType(tblGroup)
                tblGroups.Remove(Entity)
                Return True

            Case GetType(tblSchool)
                tblSchools.Remove(Entity)
                Return True

            Case GetType(tblPupilBillingPeriod)
                tblPupilBillingPeriods.Remove(Entity)
                Return True

            Case GetType(tblPupil)
                tblPupils.Remove(Entity)
                Return True

            Case GetType(tblDebtorBillingAdjustment)
                tblDebtorBillingAdjustments.Remove(Entity)
                Return True

            Case GetType(tblDLInvoiceLine)
                tblDLInvoiceLines.Remove(Entity)
                Return True

            Case Else
                Return False

        End Select
    End Function

    ''' <summary>
    ''' Deep copy by a DataContractSerializer round trip through memory. Every DataMember is
    ''' written, including all child collections and the ChangeTracker property, and IsReference
    ''' keeps objects that are shared inside the graph shared inside the copy. On reading,
    ''' OnDeserializingMethod suspends the fixup handlers and OnDeserializedMethod turns tracking
    ''' on, so the cloned tblFunding comes back with tracking enabled.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer = New DataContractSerializer(GetType(tblFunding))
        Using stream As New MemoryStream()
            ' Writes the whole object graph reachable from this instance.
            serializer.WriteObject(stream, Me)
            ' Rewinds so ReadObject starts at the first byte written.
            stream.Position = 0
            ' ReadObject returns Object. The cast to tblFunding holds because the root written was
            ' this instance, and the result is returned as IObjectWithChangeTracker.
            Return DirectCast(serializer.ReadObject(stream), tblFunding)
        End Using

    End Function

#Region "Primitive Properties"

    ''' <summary>
    ''' Key property. The check below lets it change only while tracking is off or the entity is
    ''' Added, and no original value is recorded for it.
    ''' </summary>
    <DataMember()>
    Public Property Funding() As Global.System.Guid
        Get
            Return _funding
        End Get
        Set(value As Global.System.Guid)
            ' The Guids are boxed for Object.Equals, which compares values, so assigning the
            ' current key raises nothing and skips the key check.
            If Not Object.Equals(_funding, value) Then
                ' Example: an entity with tracking enabled in any state other than Added throws on
                ' any new Guid, while an Added entity can still take a new key.
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'Funding' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _funding = value
                Me.OnPropertyChanged("Funding")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long description, also returned as RecordCardDsc.
    ''' </summary>
    <DataMember()>
    Public Property FundingDsc() As String
        Get
            Return _fundingDsc
        End Get
        Set(value As String)
            ' Strings compare by value: setting "Grant" over "Grant" records nothing and raises no
            ' event, while Nothing and "" count as different.
            If Not Object.Equals(_fundingDsc, value) Then
                ' Captures the old value before it is overwritten; moving this below the
                ' assignment would record the new value as the original.
                ChangeTracker.RecordOriginalValue("FundingDsc", _fundingDsc)
                _fundingDsc = value
                Me.OnPropertyChanged("FundingDsc")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Archive flag, also reached through SetArchive and GetArchive.
    ''' </summary>
    <DataMember()>
    Public Property Archive() As Boolean
        Get
            Return _archive
        End Get
        Set(value As Boolean)
            ' Both Booleans are boxed, and Object.Equals compares their values, so only a real
            ' flip is recorded.
            If Not Object.Equals(_archive, value) Then
                ChangeTracker.RecordOriginalValue("Archive", _archive)
                _archive = value
                Me.OnPropertyChanged("Archive")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Short description; the record card members do not use it.
    ''' </summary>
    <DataMember()>
    Public Property FundingShortDsc() As String
        Get
            Return _fundingShortDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_fundingShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("FundingShortDsc", _fundingShortDsc)
                _fundingShortDsc = value
                Me.OnPropertyChanged("FundingShortDsc")
            End If
        End Set
    End Property

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Backing fields for the child collections. Each stays Nothing until its getter first runs or
    ''' its setter assigns it; callers and ClearNavigationProperties go through the getters, not
    ''' these fields.
    ''' </summary>
    Private _tblActivityRateCharges As TrackableCollection(Of tblActivityRateCharge)
    Private _tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)
    Private _tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)
    Private _tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
    Private _tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
    Private _tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
    Private _tblResourceApplications As TrackableCollection(Of tblResourceApplication)
    Private _tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
    Private _tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
    Private _tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
    Private _tblCentres As TrackableCollection(Of tblCentre)
    Private _tblGroups As TrackableCollection(Of tblGroup)
    Private _tblSchools As TrackableCollection(Of tblSchool)
    Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
    Private _tblPupils As TrackableCollection(Of tblPupil)
    Private _tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
    Private _tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)

    ''' <summary>
    ''' Child rows that refer to this funding. The getter creates the collection on demand, and the
    ''' setter swaps it only while tracking is off. Both keep FixuptblActivityRateCharges subscribed
    ''' to exactly the collection currently held.
    ''' </summary>
    <DataMember()>
    Public Property tblActivityRateCharges As TrackableCollection(Of tblActivityRateCharge)
        Get
            ' Lazy creation means that reading the property, even just for a count, allocates an
            ' empty collection and subscribes the handler.
            If _tblActivityRateCharges Is Nothing Then
                _tblActivityRateCharges = New TrackableCollection(Of tblActivityRateCharge)
                AddHandler _tblActivityRateCharges.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblActivityRateCharges)
            End If
            Return _tblActivityRateCharges
        End Get
        Set(value As TrackableCollection(Of tblActivityRateCharge))
            ' Reference comparison: assigning the instance already held does nothing, so the
            ' tracking check below is not reached.
            If Not Object.ReferenceEquals(_tblActivityRateCharges, value) Then
                ' Checked on every real swap, whatever the entity state.
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblActivityRateCharges IsNot Nothing Then
                    ' A new delegate for the same method on Me compares equal to the one added, so
                    ' RemoveHandler detaches the old subscription. Without it the old collection
                    ' would keep stamping its children with this funding.
                    RemoveHandler _tblActivityRateCharges.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblActivityRateCharges)
                End If
                ' Items already inside the new collection raise no CollectionChanged here, so they
                ' are not stamped with tblFunding or recorded; only later additions are.
                _tblActivityRateCharges = value
                ' Assigning Nothing is allowed, and the next read of the property then builds a
                ' fresh empty collection.
                If _tblActivityRateCharges IsNot Nothing Then
                    AddHandler _tblActivityRateCharges.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblActivityRateCharges)
                End If
                ' Raises PropertyChanged without touching ChangeTracker.State, unlike a change to
                ' a descriptive property.
                OnNavigationPropertyChanged("tblActivityRateCharges")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, with FixuptblDLCreditLines as the handler. Example: with tracking off, setting
    ''' this to Nothing unsubscribes the old collection, and a following read creates and subscribes
    ''' a new empty one.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditLines As TrackableCollection(Of tblDLCreditLine)
        Get
            If _tblDLCreditLines Is Nothing Then
                _tblDLCreditLines = New TrackableCollection(Of tblDLCreditLine)
                AddHandler _tblDLCreditLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLines)
            End If
            Return _tblDLCreditLines
        End Get
        Set(value As TrackableCollection(Of tblDLCreditLine))
            If Not Object.ReferenceEquals(_tblDLCreditLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCreditLines IsNot Nothing Then
                    RemoveHandler _tblDLCreditLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLines)
                End If
                _tblDLCreditLines = value
                If _tblDLCreditLines IsNot Nothing Then
                    AddHandler _tblDLCreditLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLines)
                End If
                OnNavigationPropertyChanged("tblDLCreditLines")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Swap example: replacing collection A with B while tracking is off moves the subscription to
    ''' B. Later additions to A then no longer stamp tblFunding or reach the tracker.
    ''' </summary>
    <DataMember()>
    Public Property tblDLCreditLineSubmissions As TrackableCollection(Of tblDLCreditLineSubmission)
        Get
            If _tblDLCreditLineSubmissions Is Nothing Then
                _tblDLCreditLineSubmissions = New TrackableCollection(Of tblDLCreditLineSubmission)
                AddHandler _tblDLCreditLineSubmissions.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLineSubmissions)
            End If
            Return _tblDLCreditLineSubmissions
        End Get
        Set(value As TrackableCollection(Of tblDLCreditLineSubmission))
            If Not Object.ReferenceEquals(_tblDLCreditLineSubmissions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    RemoveHandler _tblDLCreditLineSubmissions.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLineSubmissions)
                End If
                _tblDLCreditLineSubmissions = value
                If _tblDLCreditLineSubmissions IsNot Nothing Then
                    AddHandler _tblDLCreditLineSubmissions.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLCreditLineSubmissions)
                End If
                OnNavigationPropertyChanged("tblDLCreditLineSubmissions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AddEntityToCollection and RemoveEntityFromCollection reach this collection through the
    ''' getter, so routing a tblGroupMemberBillingPeriod creates the collection if it is still
    ''' Nothing.
    ''' </summary>
    <DataMember()>
    Public Property tblGroupMemberBillingPeriods As TrackableCollection(Of tblGroupMemberBillingPeriod)
        Get
            If _tblGroupMemberBillingPeriods Is Nothing Then
                _tblGroupMemberBillingPeriods = New TrackableCollection(Of tblGroupMemberBillingPeriod)
                AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
            End If
            Return _tblGroupMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblGroupMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblGroupMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
                End If
                _tblGroupMemberBillingPeriods = value
                If _tblGroupMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblGroupMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroupMemberBillingPeriods)
                End If
                OnNavigationPropertyChanged("tblGroupMemberBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marked DataMember, so Clone and other DataContractSerializer writes read it through the
    ''' getter, which creates an empty collection on an instance that never used it.
    ''' </summary>
    <DataMember()>
    Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
        Get
            If _tblOnlineTuitionLines Is Nothing Then
                _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)
                AddHandler _tblOnlineTuitionLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblOnlineTuitionLines)
            End If
            Return _tblOnlineTuitionLines
        End Get
        Set(value As TrackableCollection(Of tblOnlineTuitionLine))
            If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblOnlineTuitionLines IsNot Nothing Then
                    RemoveHandler _tblOnlineTuitionLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblOnlineTuitionLines)
                End If
                _tblOnlineTuitionLines = value
                If _tblOnlineTuitionLines IsNot Nothing Then
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblOnlineTuitionLines)
                End If
                OnNavigationPropertyChanged("tblOnlineTuitionLines")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter throws InvalidOperationException as soon as ChangeTrackingEnabled is True, so
    ''' code that replaces this collection must run before tracking starts. Adding and removing
    ''' items is still allowed.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilTuitionCredits As TrackableCollection(Of tblPupilTuitionCredit)
        Get
            If _tblPupilTuitionCredits Is Nothing Then
                _tblPupilTuitionCredits = New TrackableCollection(Of tblPupilTuitionCredit)
                AddHandler _tblPupilTuitionCredits.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilTuitionCredits)
            End If
            Return _tblPupilTuitionCredits
        End Get
        Set(value As TrackableCollection(Of tblPupilTuitionCredit))
            If Not Object.ReferenceEquals(_tblPupilTuitionCredits, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionCredits IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionCredits.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilTuitionCredits)
                End If
                _tblPupilTuitionCredits = value
                If _tblPupilTuitionCredits IsNot Nothing Then
                    AddHandler _tblPupilTuitionCredits.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilTuitionCredits)
                End If
                OnNavigationPropertyChanged("tblPupilTuitionCredits")
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the entity moves to Deleted, ClearNavigationProperties clears this collection through
    ''' its getter, and any removal events reach FixuptblResourceApplications.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
        Get
            If _tblResourceApplications Is Nothing Then
                _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)
                AddHandler _tblResourceApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceApplications)
            End If
            Return _tblResourceApplications
        End Get
        Set(value As TrackableCollection(Of tblResourceApplication))
            If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceApplications IsNot Nothing Then
                    RemoveHandler _tblResourceApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceApplications)
                End If
                _tblResourceApplications = value
                If _tblResourceApplications IsNot Nothing Then
                    AddHandler _tblResourceApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceApplications)
                End If
                OnNavigationPropertyChanged("tblResourceApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name passed to OnNavigationPropertyChanged matches the property name, so listeners can
    ''' tell which collection changed. Renaming the property means changing that literal and the one
    ''' in the fixup handler.
    ''' </summary>
    <DataMember()>
    Public Property tblResourceHireLoanBillingPeriods As TrackableCollection(Of tblResourceHireLoanBillingPeriod)
        Get
            If _tblResourceHireLoanBillingPeriods Is Nothing Then
                _tblResourceHireLoanBillingPeriods = New TrackableCollection(Of tblResourceHireLoanBillingPeriod)
                AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceHireLoanBillingPeriods)
            End If
            Return _tblResourceHireLoanBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblResourceHireLoanBillingPeriod))
            If Not Object.ReferenceEquals(_tblResourceHireLoanBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceHireLoanBillingPeriods)
                End If
                _tblResourceHireLoanBillingPeriods = value
                If _tblResourceHireLoanBillingPeriods IsNot Nothing Then
                    AddHandler _tblResourceHireLoanBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblResourceHireLoanBillingPeriods)
                End If
                OnNavigationPropertyChanged("tblResourceHireLoanBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReferenceEquals compares identity, not content: a different collection holding the same
    ''' items still counts as a change, unsubscribes the old one and raises PropertyChanged.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionApplications As TrackableCollection(Of tblSubscriptionApplication)
        Get
            If _tblSubscriptionApplications Is Nothing Then
                _tblSubscriptionApplications = New TrackableCollection(Of tblSubscriptionApplication)
                AddHandler _tblSubscriptionApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionApplications)
            End If
            Return _tblSubscriptionApplications
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionApplication))
            If Not Object.ReferenceEquals(_tblSubscriptionApplications, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionApplications IsNot Nothing Then
                    RemoveHandler _tblSubscriptionApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionApplications)
                End If
                _tblSubscriptionApplications = value
                If _tblSubscriptionApplications IsNot Nothing Then
                    AddHandler _tblSubscriptionApplications.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionApplications)
                End If
                OnNavigationPropertyChanged("tblSubscriptionApplications")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading never depends on the tracking flag; only assignment does.
    ''' </summary>
    <DataMember()>
    Public Property tblSubscriptionMemberBillingPeriods As TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
        Get
            If _tblSubscriptionMemberBillingPeriods Is Nothing Then
                _tblSubscriptionMemberBillingPeriods = New TrackableCollection(Of tblSubscriptionMemberBillingPeriod)
                AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionMemberBillingPeriods)
            End If
            Return _tblSubscriptionMemberBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblSubscriptionMemberBillingPeriod))
            If Not Object.ReferenceEquals(_tblSubscriptionMemberBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionMemberBillingPeriods)
                End If
                _tblSubscriptionMemberBillingPeriods = value
                If _tblSubscriptionMemberBillingPeriods IsNot Nothing Then
                    AddHandler _tblSubscriptionMemberBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSubscriptionMemberBillingPeriods)
                End If
                OnNavigationPropertyChanged("tblSubscriptionMemberBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' After the first read the field is set, so later reads skip the creation branch and the
    ''' handler is not subscribed twice.
    ''' </summary>
    <DataMember()>
    Public Property tblCentres As TrackableCollection(Of tblCentre)
        Get
            If _tblCentres Is Nothing Then
                _tblCentres = New TrackableCollection(Of tblCentre)
                AddHandler _tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblCentres)
            End If
            Return _tblCentres
        End Get
        Set(value As TrackableCollection(Of tblCentre))
            If Not Object.ReferenceEquals(_tblCentres, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblCentres IsNot Nothing Then
                    RemoveHandler _tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblCentres)
                End If
                _tblCentres = value
                If _tblCentres IsNot Nothing Then
                    AddHandler _tblCentres.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblCentres)
                End If
                OnNavigationPropertyChanged("tblCentres")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A collection supplied here is kept as is, not copied, so later changes made through the
    ''' caller's own reference also reach FixuptblGroups.
    ''' </summary>
    <DataMember()>
    Public Property tblGroups As TrackableCollection(Of tblGroup)
        Get
            If _tblGroups Is Nothing Then
                _tblGroups = New TrackableCollection(Of tblGroup)
                AddHandler _tblGroups.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroups)
            End If
            Return _tblGroups
        End Get
        Set(value As TrackableCollection(Of tblGroup))
            If Not Object.ReferenceEquals(_tblGroups, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblGroups IsNot Nothing Then
                    RemoveHandler _tblGroups.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroups)
                End If
                _tblGroups = value
                If _tblGroups IsNot Nothing Then
                    AddHandler _tblGroups.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblGroups)
                End If
                OnNavigationPropertyChanged("tblGroups")
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the setter throws, the old collection and its subscription remain in place, because the
    ''' check comes before any handler is removed.
    ''' </summary>
    <DataMember()>
    Public Property tblSchools As TrackableCollection(Of tblSchool)
        Get
            If _tblSchools Is Nothing Then
                _tblSchools = New TrackableCollection(Of tblSchool)
                AddHandler _tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSchools)
            End If
            Return _tblSchools
        End Get
        Set(value As TrackableCollection(Of tblSchool))
            If Not Object.ReferenceEquals(_tblSchools, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblSchools IsNot Nothing Then
                    RemoveHandler _tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSchools)
                End If
                _tblSchools = value
                If _tblSchools IsNot Nothing Then
                    AddHandler _tblSchools.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblSchools)
                End If
                OnNavigationPropertyChanged("tblSchools")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The old handler is removed before assignment and the new one is added after, so this
    ''' property never has two collections wired to FixuptblPupilBillingPeriods at once.
    ''' </summary>
    <DataMember()>
    Public Property tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriods Is Nothing Then
                _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)
                AddHandler _tblPupilBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilBillingPeriods)
            End If
            Return _tblPupilBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not Object.ReferenceEquals(_tblPupilBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilBillingPeriods)
                End If
                _tblPupilBillingPeriods = value
                If _tblPupilBillingPeriods IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupilBillingPeriods)
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriods")
            End If
        End Set
    End Property

    ''' <summary>
    ''' tblPupil is one of the KnownType entries, so pupils in this collection survive Clone as
    ''' tblPupil instances.
    ''' </summary>
    <DataMember()>
    Public Property tblPupils As TrackableCollection(Of tblPupil)
        Get
            If _tblPupils Is Nothing Then
                _tblPupils = New TrackableCollection(Of tblPupil)
                AddHandler _tblPupils.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupils)
            End If
            Return _tblPupils
        End Get
        Set(value As TrackableCollection(Of tblPupil))
            If Not Object.ReferenceEquals(_tblPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupils IsNot Nothing Then
                    RemoveHandler _tblPupils.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupils)
                End If
                _tblPupils = value
                If _tblPupils IsNot Nothing Then
                    AddHandler _tblPupils.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblPupils)
                End If
                OnNavigationPropertyChanged("tblPupils")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the live collection, not a copy; adding to it is what triggers stamping
    ''' and tracking, not any setter here.
    ''' </summary>
    <DataMember()>
    Public Property tblDebtorBillingAdjustments As TrackableCollection(Of tblDebtorBillingAdjustment)
        Get
            If _tblDebtorBillingAdjustments Is Nothing Then
                _tblDebtorBillingAdjustments = New TrackableCollection(Of tblDebtorBillingAdjustment)
                AddHandler _tblDebtorBillingAdjustments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDebtorBillingAdjustments)
            End If
            Return _tblDebtorBillingAdjustments
        End Get
        Set(value As TrackableCollection(Of tblDebtorBillingAdjustment))
            If Not Object.ReferenceEquals(_tblDebtorBillingAdjustments, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    RemoveHandler _tblDebtorBillingAdjustments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDebtorBillingAdjustments)
                End If
                _tblDebtorBillingAdjustments = value
                If _tblDebtorBillingAdjustments IsNot Nothing Then
                    AddHandler _tblDebtorBillingAdjustments.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDebtorBillingAdjustments)
                End If
                OnNavigationPropertyChanged("tblDebtorBillingAdjustments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the seventeen collections. ClearNavigationProperties, AddEntityToCollection and
    ''' RemoveEntityFromCollection each list every collection, so adding another one means updating
    ''' all three, plus a KnownType entry.
    ''' </summary>
    <DataMember()>
    Public Property tblDLInvoiceLines As TrackableCollection(Of tblDLInvoiceLine)
        Get
            If _tblDLInvoiceLines Is Nothing Then
                _tblDLInvoiceLines = New TrackableCollection(Of tblDLInvoiceLine)
                AddHandler _tblDLInvoiceLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLInvoiceLines)
            End If
            Return _tblDLInvoiceLines
        End Get
        Set(value As TrackableCollection(Of tblDLInvoiceLine))
            If Not Object.ReferenceEquals(_tblDLInvoiceLines, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDLInvoiceLines IsNot Nothing Then
                    RemoveHandler _tblDLInvoiceLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLInvoiceLines)
                End If
                _tblDLInvoiceLines = value
                If _tblDLInvoiceLines IsNot Nothing Then
                    AddHandler _tblDLInvoiceLines.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf FixuptblDLInvoiceLines)
                End If
                OnNavigationPropertyChanged("tblDLInvoiceLines")
            End If
        End Set
    End Property

#End Region
#Region "ChangeTracking"

    ''' <summary>
    ''' Called by the key and descriptive setters after the field changes. An entity in any state
    ''' other than Added or Deleted becomes Modified, so an edit does not overwrite those two
    ''' states.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised after the state change, so handlers already see the updated state.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' A navigation swap only notifies listeners; the entity state is left as it was.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Private, but bound to INotifyPropertyChanged.PropertyChanged, so outside code subscribes
    ''' through the interface and not through a public tblFunding event.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Lazily created tracker, serialized as a DataMember. The getter and setter keep
    ''' HandleObjectStateChanging attached to whichever tracker is current.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            ' The first read creates the tracker and subscribes the Deleted handler, including the
            ' reads made by the constructor's setters.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Detaching first stops a replaced tracker from clearing this entity's collections
            ' later.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            ' Nothing is accepted; the next read then creates a fresh tracker.
            _changeTracker = value
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property

    ''' <summary>
    ''' NonSerialized affects serializers that read fields, such as BinaryFormatter;
    ''' DataContractSerializer goes through the DataMember ChangeTracker property instead.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' On a change to Deleted, empties every child collection; every other new state is ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks, and the fixup handlers
    ''' return at once while it is set. The setter is private, so only those callbacks change it.
    ''' </summary>
    Protected Property IsDeserializing() As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property

    Private _isDeserializing As Boolean

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True


    End Sub

    ''' <summary>
    ''' Clears through each getter, so collections never read are created empty just to be cleared.
    ''' Overridable for derived classes.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        ' Any removal events reach FixuptblActivityRateCharges, which detaches children still
        ' pointing here and records their removal while tracking is on.
        tblActivityRateCharges.Clear()
        tblDLCreditLines.Clear()
        tblDLCreditLineSubmissions.Clear()
        tblGroupMemberBillingPeriods.Clear()
        tblOnlineTuitionLines.Clear()
        tblPupilTuitionCredits.Clear()
        tblResourceApplications.Clear()
        tblResourceHireLoanBillingPeriods.Clear()
        tblSubscriptionApplications.Clear()
        tblSubscriptionMemberBillingPeriods.Clear()
        tblCentres.Clear()
        tblGroups.Clear()
        tblSchools.Clear()
        tblPupilBillingPeriods.Clear()
        tblPupils.Clear()
        tblDebtorBillingAdjustments.Clear()
        tblDLInvoiceLines.Clear()

    End Sub
#End Region
#Region "Association Fixup"

    ''' <summary>
    ''' CollectionChanged handler for tblActivityRateCharges. It keeps each child's tblFunding
    ''' back-reference in step with membership and, once this entity tracks changes, reports
    ''' membership changes to ChangeTracker. New items are handled before old ones, so in a replace
    ''' the incoming child is stamped before the outgoing one is detached.
    ''' </summary>
    Private Sub FixuptblActivityRateCharges(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Skips everything while DataContractSerializer fills the object, so children read from
        ' the stream are neither stamped nor recorded as additions.
        If IsDeserializing Then
            Return
        End If

        ' NewItems is Nothing for pure removals.
        If e.NewItems IsNot Nothing Then
            ' Each item is cast to tblActivityRateCharge; an item of another type would throw
            ' InvalidCastException.
            For Each newTblActivityRateCharge As tblActivityRateCharge In e.NewItems
                ' Set even when tracking is off, so the back-reference holds in untracked graphs
                ' too.
                newTblActivityRateCharge.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    ' A child added from outside tracking is switched on first, so it is already
                    ' tracking when the addition is recorded.
                    If Not newTblActivityRateCharge.ChangeTracker.ChangeTrackingEnabled Then
                        newTblActivityRateCharge.StartTracking()
                    End If
                    ' The literal must match the property name, since it names the collection in
                    ' the tracker.
                    ChangeTracker.RecordAdditionToCollectionProperties("tblActivityRateCharges", newTblActivityRateCharge)
                End If
            Next
        End If
        ' OldItems is Nothing for pure additions.
        If e.OldItems IsNot Nothing Then
            For Each oldTblActivityRateCharge As tblActivityRateCharge In e.OldItems
                ' Clears the back-reference only if it still points here. Example: if child C
                ' already refers to funding F2 when this collection drops it, C keeps F2.
                If ReferenceEquals(oldTblActivityRateCharge.tblFunding, Me) Then
                    oldTblActivityRateCharge.tblFunding = Nothing
                End If
                ' Recorded even when the back-reference had already moved elsewhere.
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblActivityRateCharges", oldTblActivityRateCharge)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Same steps for tblDLCreditLines. Example, an add with tracking off: the credit line gets
    ''' tblFunding = Me and nothing is recorded, because neither StartTracking nor
    ''' RecordAdditionToCollectionProperties runs.
    ''' </summary>
    Private Sub FixuptblDLCreditLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblDLCreditLine As tblDLCreditLine In e.NewItems
                newTblDLCreditLine.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblDLCreditLine.ChangeTracker.ChangeTrackingEnabled Then
                        newTblDLCreditLine.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLines", newTblDLCreditLine)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblDLCreditLine As tblDLCreditLine In e.OldItems
                If ReferenceEquals(oldTblDLCreditLine.tblFunding, Me) Then
                    oldTblDLCreditLine.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLines", oldTblDLCreditLine)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Example, an add with tracking on of a submission that is already tracking: StartTracking is
    ''' skipped and only the addition is recorded under "tblDLCreditLineSubmissions".
    ''' </summary>
    Private Sub FixuptblDLCreditLineSubmissions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblDLCreditLineSubmission As tblDLCreditLineSubmission In e.NewItems
                newTblDLCreditLineSubmission.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblDLCreditLineSubmission.ChangeTracker.ChangeTrackingEnabled Then
                        newTblDLCreditLineSubmission.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLCreditLineSubmissions", newTblDLCreditLineSubmission)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblDLCreditLineSubmission As tblDLCreditLineSubmission In e.OldItems
                If ReferenceEquals(oldTblDLCreditLineSubmission.tblFunding, Me) Then
                    oldTblDLCreditLineSubmission.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLCreditLineSubmissions", oldTblDLCreditLineSubmission)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Example, a replace at one index: NewItems holds period B and OldItems holds period A. B is
    ''' stamped first, then A is detached if it still points here, and with tracking on both an
    ''' addition and a removal are recorded.
    ''' </summary>
    Private Sub FixuptblGroupMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod In e.NewItems
                newTblGroupMemberBillingPeriod.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblGroupMemberBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                        newTblGroupMemberBillingPeriod.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroupMemberBillingPeriods", newTblGroupMemberBillingPeriod)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod In e.OldItems
                If ReferenceEquals(oldTblGroupMemberBillingPeriod.tblFunding, Me) Then
                    oldTblGroupMemberBillingPeriod.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroupMemberBillingPeriods", oldTblGroupMemberBillingPeriod)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' An event listing several items is handled item by item; each line is stamped and, with
    ''' tracking on, recorded separately.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblOnlineTuitionLine As tblOnlineTuitionLine In e.NewItems
                newTblOnlineTuitionLine.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblOnlineTuitionLine.ChangeTracker.ChangeTrackingEnabled Then
                        newTblOnlineTuitionLine.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblOnlineTuitionLines", newTblOnlineTuitionLine)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblOnlineTuitionLine As tblOnlineTuitionLine In e.OldItems
                If ReferenceEquals(oldTblOnlineTuitionLine.tblFunding, Me) Then
                    oldTblOnlineTuitionLine.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblOnlineTuitionLines", oldTblOnlineTuitionLine)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' sender is not read. Within this class only the collection held in _tblPupilTuitionCredits is
    ''' subscribed to this handler.
    ''' </summary>
    Private Sub FixuptblPupilTuitionCredits(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupilTuitionCredit As tblPupilTuitionCredit In e.NewItems
                newTblPupilTuitionCredit.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupilTuitionCredit.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupilTuitionCredit.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionCredits", newTblPupilTuitionCredit)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblPupilTuitionCredit As tblPupilTuitionCredit In e.OldItems
                If ReferenceEquals(oldTblPupilTuitionCredit.tblFunding, Me) Then
                    oldTblPupilTuitionCredit.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionCredits", oldTblPupilTuitionCredit)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' The parent's flag, not the child's, decides whether anything is recorded: a tracking child
    ''' added to a funding that is not tracking is stamped and nothing more.
    ''' </summary>
    Private Sub FixuptblResourceApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblResourceApplication As tblResourceApplication In e.NewItems
                newTblResourceApplication.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblResourceApplication.ChangeTracker.ChangeTrackingEnabled Then
                        newTblResourceApplication.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceApplications", newTblResourceApplication)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblResourceApplication As tblResourceApplication In e.OldItems
                If ReferenceEquals(oldTblResourceApplication.tblFunding, Me) Then
                    oldTblResourceApplication.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceApplications", oldTblResourceApplication)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Example, a removal with tracking on of a period still pointing here: its tblFunding becomes
    ''' Nothing and the removal is recorded under "tblResourceHireLoanBillingPeriods".
    ''' </summary>
    Private Sub FixuptblResourceHireLoanBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod In e.NewItems
                newTblResourceHireLoanBillingPeriod.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblResourceHireLoanBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                        newTblResourceHireLoanBillingPeriod.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblResourceHireLoanBillingPeriods", newTblResourceHireLoanBillingPeriod)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod In e.OldItems
                If ReferenceEquals(oldTblResourceHireLoanBillingPeriod.tblFunding, Me) Then
                    oldTblResourceHireLoanBillingPeriod.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblResourceHireLoanBillingPeriods", oldTblResourceHireLoanBillingPeriod)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' A reset event that lists no items carries neither NewItems nor OldItems, so it passes
    ''' through with no stamping, detaching or recording.
    ''' </summary>
    Private Sub FixuptblSubscriptionApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblSubscriptionApplication As tblSubscriptionApplication In e.NewItems
                newTblSubscriptionApplication.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblSubscriptionApplication.ChangeTracker.ChangeTrackingEnabled Then
                        newTblSubscriptionApplication.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionApplications", newTblSubscriptionApplication)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblSubscriptionApplication As tblSubscriptionApplication In e.OldItems
                If ReferenceEquals(oldTblSubscriptionApplication.tblFunding, Me) Then
                    oldTblSubscriptionApplication.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionApplications", oldTblSubscriptionApplication)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Assigning tblFunding on a new child runs that child's own tblFunding setter. This handler
    ''' does not check whether the child pointed at another funding before overwriting it.
    ''' </summary>
    Private Sub FixuptblSubscriptionMemberBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In e.NewItems
                newTblSubscriptionMemberBillingPeriod.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblSubscriptionMemberBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                        newTblSubscriptionMemberBillingPeriod.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSubscriptionMemberBillingPeriods", newTblSubscriptionMemberBillingPeriod)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In e.OldItems
                If ReferenceEquals(oldTblSubscriptionMemberBillingPeriod.tblFunding, Me) Then
                    oldTblSubscriptionMemberBillingPeriod.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSubscriptionMemberBillingPeriods", oldTblSubscriptionMemberBillingPeriod)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Stamping comes before the tracking check, so if StartTracking or the recording call throws,
    ''' the centre still points at this funding.
    ''' </summary>
    Private Sub FixuptblCentres(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblCentre As tblCentre In e.NewItems
                newTblCentre.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblCentre.ChangeTracker.ChangeTrackingEnabled Then
                        newTblCentre.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblCentres", newTblCentre)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblCentre As tblCentre In e.OldItems
                If ReferenceEquals(oldTblCentre.tblFunding, Me) Then
                    oldTblCentre.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblCentres", oldTblCentre)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Example, removal of a group that still points here with tracking off: the back-reference is
    ''' cleared and nothing is recorded.
    ''' </summary>
    Private Sub FixuptblGroups(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblGroup As tblGroup In e.NewItems
                newTblGroup.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblGroup.ChangeTracker.ChangeTrackingEnabled Then
                        newTblGroup.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblGroups", newTblGroup)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblGroup As tblGroup In e.OldItems
                If ReferenceEquals(oldTblGroup.tblFunding, Me) Then
                    oldTblGroup.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblGroups", oldTblGroup)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Both loops run in one call when an event carries both lists; without the Nothing checks, For
    ''' Each over a missing list would throw NullReferenceException.
    ''' </summary>
    Private Sub FixuptblSchools(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblSchool As tblSchool In e.NewItems
                newTblSchool.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblSchool.ChangeTracker.ChangeTrackingEnabled Then
                        newTblSchool.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblSchools", newTblSchool)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblSchool As tblSchool In e.OldItems
                If ReferenceEquals(oldTblSchool.tblFunding, Me) Then
                    oldTblSchool.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblSchools", oldTblSchool)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' The early return on IsDeserializing covers both lists, so removals made during
    ''' deserialization are not recorded either.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupilBillingPeriod As tblPupilBillingPeriod In e.NewItems
                newTblPupilBillingPeriod.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupilBillingPeriod.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupilBillingPeriod.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", newTblPupilBillingPeriod)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblPupilBillingPeriod As tblPupilBillingPeriod In e.OldItems
                If ReferenceEquals(oldTblPupilBillingPeriod.tblFunding, Me) Then
                    oldTblPupilBillingPeriod.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", oldTblPupilBillingPeriod)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' AddEntityToCollection with a tblPupil lands here through tblPupils.Add, so routing an entity
    ''' and adding it directly behave the same.
    ''' </summary>
    Private Sub FixuptblPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblPupil As tblPupil In e.NewItems
                newTblPupil.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblPupil.ChangeTracker.ChangeTrackingEnabled Then
                        newTblPupil.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupils", newTblPupil)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblPupil As tblPupil In e.OldItems
                If ReferenceEquals(oldTblPupil.tblFunding, Me) Then
                    oldTblPupil.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupils", oldTblPupil)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Example, a change to Deleted: HandleObjectStateChanging calls ClearNavigationProperties, and
    ''' any adjustments reported as removed are detached here and, with tracking on, recorded as
    ''' removals.
    ''' </summary>
    Private Sub FixuptblDebtorBillingAdjustments(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblDebtorBillingAdjustment As tblDebtorBillingAdjustment In e.NewItems
                newTblDebtorBillingAdjustment.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblDebtorBillingAdjustment.ChangeTracker.ChangeTrackingEnabled Then
                        newTblDebtorBillingAdjustment.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDebtorBillingAdjustments", newTblDebtorBillingAdjustment)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblDebtorBillingAdjustment As tblDebtorBillingAdjustment In e.OldItems
                If ReferenceEquals(oldTblDebtorBillingAdjustment.tblFunding, Me) Then
                    oldTblDebtorBillingAdjustment.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDebtorBillingAdjustments", oldTblDebtorBillingAdjustment)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' The recording names are literals. Renaming tblDLInvoiceLines means updating the name in both
    ''' the addition and removal calls here, as well as the one passed to
    ''' OnNavigationPropertyChanged.
    ''' </summary>
    Private Sub FixuptblDLInvoiceLines(sender As Object, e As NotifyCollectionChangedEventArgs)
        If IsDeserializing Then
            Return
        End If

        If e.NewItems IsNot Nothing Then
            For Each newTblDLInvoiceLine As tblDLInvoiceLine In e.NewItems
                newTblDLInvoiceLine.tblFunding = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not newTblDLInvoiceLine.ChangeTracker.ChangeTrackingEnabled Then
                        newTblDLInvoiceLine.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDLInvoiceLines", newTblDLInvoiceLine)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each oldTblDLInvoiceLine As tblDLInvoiceLine In e.OldItems
                ' ReferenceEquals, not Equals, so only this very instance counts; a clone with the
                ' same Funding key does not.
                If ReferenceEquals(oldTblDLInvoiceLine.tblFunding, Me) Then
                    oldTblDLInvoiceLine.tblFunding = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDLInvoiceLines", oldTblDLInvoiceLine)
                End If

            Next
        End If
    End Sub

#End Region

End Class
End Namespace
