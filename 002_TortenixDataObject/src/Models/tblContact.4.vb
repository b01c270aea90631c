' Exposes a contact's related records as navigation properties that are serialized as data members
' and kept consistent through per-relationship fix-up methods. Single references are plain fields:
' a setter stores the new object, hands the replaced one to its Fixup method, then raises
' OnNavigationPropertyChanged with the property name. Collections are created lazily on first read
' and stay subscribed to their own Fixup handler, so every later add or remove on them runs that
' handler. A whole collection may be swapped only while ChangeTracker reports tracking disabled.
' Reassigning the instance already held is always a no-op, for references and collections alike.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models
    Partial Public Class tblContact
        Implements IRecordCard, IObjectWithChangeTracker, INotifyPropertyChanged

        ''' <summary>
        ''' Marked for data-contract serialization, so the serializer reads the collection through
        ''' this getter; reading it to serialize runs the lazy creation below, so an unset
        ''' collection goes out as an empty one rather than as Nothing.
        ''' </summary>
        <DataMember()> _
        Public Property tblDiaryUsers As TrackableCollection(Of tblDiaryUser)
            Get
                ' The field starts as Nothing, and the first read builds an empty collection and
                ' wires FixuptblDiaryUsers to it. Callers therefore never receive Nothing, and a
                ' second read returns the same object without adding a second handler.
                If _tblDiaryUsers Is Nothing Then
                    _tblDiaryUsers = New TrackableCollection(Of tblDiaryUser)()
                    AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                End If
                Return _tblDiaryUsers
            End Get
            Set(ByVal value As TrackableCollection(Of tblDiaryUser))
                ' Identity comparison, not value equality: assigning the instance already held
                ' skips everything below, including the tracking check, so writing back the
                ' collection just read never throws.
                If Not Object.ReferenceEquals(_tblDiaryUsers, value) Then
                    ' A different instance is refused while tracking is on, and the refusal comes
                    ' before any field or handler changes. The old collection stays in place and
                    ' stays wired; only with tracking off can another collection, or Nothing, be
                    ' swapped in.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' Detach from the outgoing collection first; otherwise later edits to that
                    ' detached object would still run FixuptblDiaryUsers against this contact.
                    If _tblDiaryUsers IsNot Nothing Then
                        RemoveHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If
                    ' Nothing is accepted here. The field then stays unwired until the next read
                    ' of the getter creates a fresh empty collection.
                    _tblDiaryUsers = value
                    ' Guarded because value may be Nothing, and AddHandler on a Nothing event
                    ' source would throw NullReferenceException.
                    If _tblDiaryUsers IsNot Nothing Then
                        AddHandler _tblDiaryUsers.CollectionChanged, AddressOf FixuptblDiaryUsers
                    End If
                    ' Raised only after the new collection is wired, so a listener that reads
                    ' tblDiaryUsers during the notification gets the new instance with its handler
                    ' already attached.
                    OnNavigationPropertyChanged("tblDiaryUsers")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Single-object navigation. Unlike the collections it has no lazy default, so the getter
        ''' returns Nothing until an employee is assigned.
        ''' </summary>
        <DataMember()> _
        Public Property tblEmployee As tblEmployee
            Get
                Return _tblEmployee
            End Get
            Set(ByVal value As tblEmployee)
                ' Assigning the same instance is ignored, but a different object that only holds
                ' equal data still counts as a change and runs the fix-up and the notification.
                If Not Object.ReferenceEquals(_tblEmployee, value) Then
                    ' Captured before the field is overwritten, because FixuptblEmployee receives
                    ' it as its only link to the employee being replaced. For example, switching
                    ' from employee A to B passes A while the field already holds B.
                    Dim previousValue = _tblEmployee
                    _tblEmployee = value
                    ' Fix-up runs before the notification, so listeners observe the relationship
                    ' after FixuptblEmployee has finished. Unlike the collection setters, no
                    ' ChangeTracker check guards this assignment.
                    FixuptblEmployee(previousValue)
                    OnNavigationPropertyChanged("tblEmployee")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same lazy-collection handling as tblDiaryUsers but with its own field and
        ''' FixuptblEventGroupBookings handler, so an edit to this collection runs only this
        ''' relationship's fix-up.
        ''' </summary>
        <DataMember()> _
        Public Property tblEventGroupBookings As TrackableCollection(Of tblEventGroupBooking)
            Get
                If _tblEventGroupBookings Is Nothing Then
                    _tblEventGroupBookings = New TrackableCollection(Of tblEventGroupBooking)()
                    AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                End If
                Return _tblEventGroupBookings
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventGroupBooking))
                ' While tracking is on, the contents can still change by adding to and removing
                ' from the existing collection; each such change raises CollectionChanged into the
                ' handler. Only replacing the collection object throws.
                If Not Object.ReferenceEquals(_tblEventGroupBookings, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' RemoveHandler with AddressOf matches the same method on the same instance,
                    ' so the subscription made in the getter is the one released here.
                    If _tblEventGroupBookings IsNot Nothing Then
                        RemoveHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    _tblEventGroupBookings = value
                    If _tblEventGroupBookings IsNot Nothing Then
                        AddHandler _tblEventGroupBookings.CollectionChanged, AddressOf FixuptblEventGroupBookings
                    End If
                    OnNavigationPropertyChanged("tblEventGroupBookings")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Schedules for this contact, serialized like the other navigation members and created on
        ''' demand by the getter.
        ''' </summary>
        <DataMember()> _
        Public Property tblEventSchedules As TrackableCollection(Of tblEventSchedule)
            Get
                ' Reading this property has a side effect the first time: it allocates the
                ' collection and subscribes FixuptblEventSchedules, so even a read used only to
                ' check Count leaves a wired, empty collection behind.
                If _tblEventSchedules Is Nothing Then
                    _tblEventSchedules = New TrackableCollection(Of tblEventSchedule)()
                    AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
                End If
                Return _tblEventSchedules
            End Get
            Set(ByVal value As TrackableCollection(Of tblEventSchedule))
                If Not Object.ReferenceEquals(_tblEventSchedules, value) Then
                    ' The tracking check sits after the identity test and before the unhook, so a
                    ' rejected assignment leaves both the field and its subscription untouched.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblEventSchedules IsNot Nothing Then
                        RemoveHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
                    End If
                    _tblEventSchedules = value
                    If _tblEventSchedules IsNot Nothing Then
                        AddHandler _tblEventSchedules.CollectionChanged, AddressOf FixuptblEventSchedules
                    End If
                    OnNavigationPropertyChanged("tblEventSchedules")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Optional single governor; Nothing is a valid value both before any assignment and as an
        ''' assigned value.
        ''' </summary>
        <DataMember()> _
        Public Property tblGovernor As tblGovernor
            Get
                Return _tblGovernor
            End Get
            Set(ByVal value As tblGovernor)
                ' Clearing a held governor by assigning Nothing is a real change: the old governor
                ' goes to FixuptblGovernor and the notification fires. Assigning Nothing when the
                ' field is already Nothing does neither.
                If Not Object.ReferenceEquals(_tblGovernor, value) Then
                    Dim previousValue = _tblGovernor
                    _tblGovernor = value
                    FixuptblGovernor(previousValue)
                    OnNavigationPropertyChanged("tblGovernor")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Group reference with the same store, fix-up, then notify sequence as tblEmployee.
        ''' </summary>
        <DataMember()> _
        Public Property tblGroup As tblGroup
            Get
                Return _tblGroup
            End Get
            Set(ByVal value As tblGroup)
                If Not Object.ReferenceEquals(_tblGroup, value) Then
                    ' Example: with group G1 held and G2 assigned, previousValue is G1, the field
                    ' becomes G2, FixuptblGroup is passed G1, and listeners then hear "tblGroup".
                    Dim previousValue = _tblGroup
                    _tblGroup = value
                    FixuptblGroup(previousValue)
                    OnNavigationPropertyChanged("tblGroup")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Reference navigation of type tblNTC, handled as tblGroup is: identity check, store,
        ''' FixuptblNTC with the prior object, then notification.
        ''' </summary>
        <DataMember()> _
        Public Property tblNTC As tblNTC
            Get
                Return _tblNTC
            End Get
            Set(ByVal value As tblNTC)
                If Not Object.ReferenceEquals(_tblNTC, value) Then
                    Dim previousValue = _tblNTC
                    _tblNTC = value
                    FixuptblNTC(previousValue)
                    OnNavigationPropertyChanged("tblNTC")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Like tblNTC but with its own field and FixuptblNTD; nothing here links the two, so
        ''' setting one leaves the other unchanged.
        ''' </summary>
        <DataMember()> _
        Public Property tblNTD As tblNTD
            Get
                Return _tblNTD
            End Get
            Set(ByVal value As tblNTD)
                ' If the setter is called with the value already held, FixuptblNTD is not called
                ' at all, so the fix-up never sees the same object as both old and new.
                If Not Object.ReferenceEquals(_tblNTD, value) Then
                    Dim previousValue = _tblNTD
                    _tblNTD = value
                    FixuptblNTD(previousValue)
                    OnNavigationPropertyChanged("tblNTD")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Online tuition lines, lazily created; CollectionChanged events reach
        ''' FixuptblOnlineTuitionLines only for as long as this instance is the one the field holds.
        ''' </summary>
        <DataMember()> _
        Public Property tblOnlineTuitionLines As TrackableCollection(Of tblOnlineTuitionLine)
            Get
                If _tblOnlineTuitionLines Is Nothing Then
                    _tblOnlineTuitionLines = New TrackableCollection(Of tblOnlineTuitionLine)()
                    AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                End If
                Return _tblOnlineTuitionLines
            End Get
            Set(ByVal value As TrackableCollection(Of tblOnlineTuitionLine))
                If Not Object.ReferenceEquals(_tblOnlineTuitionLines, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOnlineTuitionLines IsNot Nothing Then
                        RemoveHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    ' After this line the old collection is detached from this contact: no handler
                    ' links them any more, though nothing here clears or moves its items.
                    _tblOnlineTuitionLines = value
                    If _tblOnlineTuitionLines IsNot Nothing Then
                        AddHandler _tblOnlineTuitionLines.CollectionChanged, AddressOf FixuptblOnlineTuitionLines
                    End If
                    OnNavigationPropertyChanged("tblOnlineTuitionLines")
                End If
            End Set
        End Property
        ''' <summary>
        ''' One of two collections of tblOpportunity on a contact. It and tblOpportunityByAccountID
        ''' are separate fields with separate handlers, so an opportunity added here is not placed
        ''' in the other by this code.
        ''' </summary>
        <DataMember()> _
        Public Property tblOpportunityByContactID As TrackableCollection(Of tblOpportunity)
            Get
                If _tblOpportunityByContactID Is Nothing Then
                    _tblOpportunityByContactID = New TrackableCollection(Of tblOpportunity)()
                    AddHandler _tblOpportunityByContactID.CollectionChanged, AddressOf FixuptblOpportunityByContactID
                End If
                Return _tblOpportunityByContactID
            End Get
            Set(ByVal value As TrackableCollection(Of tblOpportunity))
                If Not Object.ReferenceEquals(_tblOpportunityByContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOpportunityByContactID IsNot Nothing Then
                        RemoveHandler _tblOpportunityByContactID.CollectionChanged, AddressOf FixuptblOpportunityByContactID
                    End If
                    _tblOpportunityByContactID = value
                    If _tblOpportunityByContactID IsNot Nothing Then
                        AddHandler _tblOpportunityByContactID.CollectionChanged, AddressOf FixuptblOpportunityByContactID
                    End If
                    OnNavigationPropertyChanged("tblOpportunityByContactID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Second opportunity collection, wired to FixuptblOpportunityByAccountID. Because each
        ''' collection has its own handler, a change to one fires only that collection's fix-up.
        ''' </summary>
        <DataMember()> _
        Public Property tblOpportunityByAccountID As TrackableCollection(Of tblOpportunity)
            Get
                If _tblOpportunityByAccountID Is Nothing Then
                    _tblOpportunityByAccountID = New TrackableCollection(Of tblOpportunity)()
                    AddHandler _tblOpportunityByAccountID.CollectionChanged, AddressOf FixuptblOpportunityByAccountID
                End If
                Return _tblOpportunityByAccountID
            End Get
            Set(ByVal value As TrackableCollection(Of tblOpportunity))
                ' The identity test is per property, so assigning the very collection held by
                ' tblOpportunityByContactID here counts as a change and is refused while tracking
                ' is on.
                If Not Object.ReferenceEquals(_tblOpportunityByAccountID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblOpportunityByAccountID IsNot Nothing Then
                        RemoveHandler _tblOpportunityByAccountID.CollectionChanged, AddressOf FixuptblOpportunityByAccountID
                    End If
                    _tblOpportunityByAccountID = value
                    If _tblOpportunityByAccountID IsNot Nothing Then
                        AddHandler _tblOpportunityByAccountID.CollectionChanged, AddressOf FixuptblOpportunityByAccountID
                    End If
                    OnNavigationPropertyChanged("tblOpportunityByAccountID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Collection of tblProspectu items, created lazily and bound to FixuptblProspectus in the
        ''' same way as the other collections.
        ''' </summary>
        <DataMember()> _
        Public Property tblProspectus As TrackableCollection(Of tblProspectu)
            Get
                If _tblProspectus Is Nothing Then
                    _tblProspectus = New TrackableCollection(Of tblProspectu)()
                    AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                End If
                Return _tblProspectus
            End Get
            Set(ByVal value As TrackableCollection(Of tblProspectu))
                If Not Object.ReferenceEquals(_tblProspectus, value) Then
                    ' The exception leaves _tblProspectus and its subscription unchanged, so
                    ' callers catching it can keep using the current collection.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblProspectus IsNot Nothing Then
                        RemoveHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    _tblProspectus = value
                    If _tblProspectus IsNot Nothing Then
                        AddHandler _tblProspectus.CollectionChanged, AddressOf FixuptblProspectus
                    End If
                    OnNavigationPropertyChanged("tblProspectus")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Pupil applications, lazily created; the getter never returns Nothing, even after the
        ''' setter was given Nothing with tracking off.
        ''' </summary>
        <DataMember()> _
        Public Property tblPupilApplications As TrackableCollection(Of tblPupilApplication)
            Get
                If _tblPupilApplications Is Nothing Then
                    _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                    AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                End If
                Return _tblPupilApplications
            End Get
            Set(ByVal value As TrackableCollection(Of tblPupilApplication))
                ' Setting Nothing with tracking off unhooks the old collection and clears the
                ' field; the next read then starts again with an empty, newly wired collection.
                If Not Object.ReferenceEquals(_tblPupilApplications, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilApplications IsNot Nothing Then
                        RemoveHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    _tblPupilApplications = value
                    If _tblPupilApplications IsNot Nothing Then
                        AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
                    End If
                    OnNavigationPropertyChanged("tblPupilApplications")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Pupil provisions follow the same lazy creation and FixuptblPupilProvisions wiring as the
        ''' other collections.
        ''' </summary>
        <DataMember()> _
        Public Property tblPupilProvisions As TrackableCollection(Of tblPupilProvision)
            Get
                If _tblPupilProvisions Is Nothing Then
                    _tblPupilProvisions = New TrackableCollection(Of tblPupilProvision)()
                    AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
                End If
                Return _tblPupilProvisions
            End Get
            Set(ByVal value As TrackableCollection(Of tblPupilProvision))
                If Not Object.ReferenceEquals(_tblPupilProvisions, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblPupilProvisions IsNot Nothing Then
                        RemoveHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
                    End If
                    _tblPupilProvisions = value
                    If _tblPupilProvisions IsNot Nothing Then
                        AddHandler _tblPupilProvisions.CollectionChanged, AddressOf FixuptblPupilProvisions
                    End If
                    ' Notification follows the swap and the rewiring, so by the time
                    ' "tblPupilProvisions" is reported the handler is on the new instance and off
                    ' the old one.
                    OnNavigationPropertyChanged("tblPupilProvisions")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Single repairer reference with no lazy default; reading it before assignment yields
        ''' Nothing.
        ''' </summary>
        <DataMember()> _
        Public Property tblRepairer As tblRepairer
            Get
                Return _tblRepairer
            End Get
            Set(ByVal value As tblRepairer)
                If Not Object.ReferenceEquals(_tblRepairer, value) Then
                    ' The previous repairer is kept in a local because the next line overwrites
                    ' the only field that refers to it.
                    Dim previousValue = _tblRepairer
                    _tblRepairer = value
                    FixuptblRepairer(previousValue)
                    OnNavigationPropertyChanged("tblRepairer")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resource applications; the collection and its FixuptblResourceApplications subscription
        ''' are created together, so there is never a window where one exists without the other.
        ''' </summary>
        <DataMember()> _
        Public Property tblResourceApplications As TrackableCollection(Of tblResourceApplication)
            Get
                If _tblResourceApplications Is Nothing Then
                    _tblResourceApplications = New TrackableCollection(Of tblResourceApplication)()
                    AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                End If
                Return _tblResourceApplications
            End Get
            Set(ByVal value As TrackableCollection(Of tblResourceApplication))
                If Not Object.ReferenceEquals(_tblResourceApplications, value) Then
                    ' Swapping this collection is limited to periods when ChangeTracker has
                    ' tracking disabled; with it enabled the throw comes before any state changes.
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblResourceApplications IsNot Nothing Then
                        RemoveHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    _tblResourceApplications = value
                    If _tblResourceApplications IsNot Nothing Then
                        AddHandler _tblResourceApplications.CollectionChanged, AddressOf FixuptblResourceApplications
                    End If
                    OnNavigationPropertyChanged("tblResourceApplications")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Resource hire loans, lazily created and bound to FixuptblResourceHireLoans.
        ''' </summary>
        <DataMember()> _
        Public Property tblResourceHireLoans As TrackableCollection(Of tblResourceHireLoan)
            Get
                If _tblResourceHireLoans Is Nothing Then
                    _tblResourceHireLoans = New TrackableCollection(Of tblResourceHireLoan)()
                    AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                End If
                Return _tblResourceHireLoans
            End Get
            Set(ByVal value As TrackableCollection(Of tblResourceHireLoan))
                If Not Object.ReferenceEquals(_tblResourceHireLoans, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    ' Without this unhook the previous loans collection would keep a delegate to
                    ' this contact, so its edits would keep reaching this contact's fix-up.
                    If _tblResourceHireLoans IsNot Nothing Then
                        RemoveHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                    End If
                    _tblResourceHireLoans = value
                    If _tblResourceHireLoans IsNot Nothing Then
                        AddHandler _tblResourceHireLoans.CollectionChanged, AddressOf FixuptblResourceHireLoans
                    End If
                    OnNavigationPropertyChanged("tblResourceHireLoans")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Holds one school in its own field. tblSchool is also the element type of three
        ''' collections below, but this reference is separate from all of them.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolBySchoolID As tblSchool
            Get
                Return _tblSchoolBySchoolID
            End Get
            Set(ByVal value As tblSchool)
                If Not Object.ReferenceEquals(_tblSchoolBySchoolID, value) Then
                    Dim previousValue = _tblSchoolBySchoolID
                    _tblSchoolBySchoolID = value
                    ' FixuptblSchoolBySchoolID receives the replaced school; nothing here adds the
                    ' new school to any of the school collections.
                    FixuptblSchoolBySchoolID(previousValue)
                    OnNavigationPropertyChanged("tblSchoolBySchoolID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' First of three school collections; each is lazily created with its own handler, so a
        ''' school may appear in more than one and each membership change is fixed up separately.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolByPrimaryContactID As TrackableCollection(Of tblSchool)
            Get
                If _tblSchoolByPrimaryContactID Is Nothing Then
                    _tblSchoolByPrimaryContactID = New TrackableCollection(Of tblSchool)()
                    AddHandler _tblSchoolByPrimaryContactID.CollectionChanged, AddressOf FixuptblSchoolByPrimaryContactID
                End If
                Return _tblSchoolByPrimaryContactID
            End Get
            Set(ByVal value As TrackableCollection(Of tblSchool))
                ' Tracking rules apply to each school collection on its own; replacing this one
                ' while tracking throws even if the other two were never read.
                If Not Object.ReferenceEquals(_tblSchoolByPrimaryContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchoolByPrimaryContactID IsNot Nothing Then
                        RemoveHandler _tblSchoolByPrimaryContactID.CollectionChanged, AddressOf FixuptblSchoolByPrimaryContactID
                    End If
                    _tblSchoolByPrimaryContactID = value
                    If _tblSchoolByPrimaryContactID IsNot Nothing Then
                        AddHandler _tblSchoolByPrimaryContactID.CollectionChanged, AddressOf FixuptblSchoolByPrimaryContactID
                    End If
                    OnNavigationPropertyChanged("tblSchoolByPrimaryContactID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Second school collection, bound to FixuptblSchoolBySecondaryContactID rather than to the
        ''' handler of the first.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolBySecondaryContactID As TrackableCollection(Of tblSchool)
            Get
                If _tblSchoolBySecondaryContactID Is Nothing Then
                    _tblSchoolBySecondaryContactID = New TrackableCollection(Of tblSchool)()
                    AddHandler _tblSchoolBySecondaryContactID.CollectionChanged, AddressOf FixuptblSchoolBySecondaryContactID
                End If
                Return _tblSchoolBySecondaryContactID
            End Get
            Set(ByVal value As TrackableCollection(Of tblSchool))
                ' Same identity, tracking-check, unhook, store, rewire and notify order as the
                ' other collection setters, applied to _tblSchoolBySecondaryContactID.
                If Not Object.ReferenceEquals(_tblSchoolBySecondaryContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchoolBySecondaryContactID IsNot Nothing Then
                        RemoveHandler _tblSchoolBySecondaryContactID.CollectionChanged, AddressOf FixuptblSchoolBySecondaryContactID
                    End If
                    _tblSchoolBySecondaryContactID = value
                    If _tblSchoolBySecondaryContactID IsNot Nothing Then
                        AddHandler _tblSchoolBySecondaryContactID.CollectionChanged, AddressOf FixuptblSchoolBySecondaryContactID
                    End If
                    OnNavigationPropertyChanged("tblSchoolBySecondaryContactID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Third school collection, bound to FixuptblSchoolByThirdContactID.
        ''' </summary>
        <DataMember()> _
        Public Property tblSchoolByThirdContactID As TrackableCollection(Of tblSchool)
            Get
                If _tblSchoolByThirdContactID Is Nothing Then
                    _tblSchoolByThirdContactID = New TrackableCollection(Of tblSchool)()
                    AddHandler _tblSchoolByThirdContactID.CollectionChanged, AddressOf FixuptblSchoolByThirdContactID
                End If
                Return _tblSchoolByThirdContactID
            End Get
            Set(ByVal value As TrackableCollection(Of tblSchool))
                ' Sharing an instance with another school collection is not prevented here, but
                ' each property still wires its own handler to whatever instance it holds.
                If Not Object.ReferenceEquals(_tblSchoolByThirdContactID, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSchoolByThirdContactID IsNot Nothing Then
                        RemoveHandler _tblSchoolByThirdContactID.CollectionChanged, AddressOf FixuptblSchoolByThirdContactID
                    End If
                    _tblSchoolByThirdContactID = value
                    If _tblSchoolByThirdContactID IsNot Nothing Then
                        AddHandler _tblSchoolByThirdContactID.CollectionChanged, AddressOf FixuptblSchoolByThirdContactID
                    End If
                    OnNavigationPropertyChanged("tblSchoolByThirdContactID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' SMS log collection, lazily created and wired to FixuptblSMSLogs like the other
        ''' collections.
        ''' </summary>
        <DataMember()> _
        Public Property tblSMSLogs As TrackableCollection(Of tblSMSLog)
            Get
                If _tblSMSLogs Is Nothing Then
                    _tblSMSLogs = New TrackableCollection(Of tblSMSLog)()
                    AddHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                End If
                Return _tblSMSLogs
            End Get
            Set(ByVal value As TrackableCollection(Of tblSMSLog))
                If Not Object.ReferenceEquals(_tblSMSLogs, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblSMSLogs IsNot Nothing Then
                        RemoveHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                    End If
                    ' Assignment happens only after the old handler is removed, so at no point is
                    ' this contact subscribed to two SMS log collections at once.
                    _tblSMSLogs = value
                    If _tblSMSLogs IsNot Nothing Then
                        AddHandler _tblSMSLogs.CollectionChanged, AddressOf FixuptblSMSLogs
                    End If
                    OnNavigationPropertyChanged("tblSMSLogs")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Single teacher reference; reading it before assignment yields Nothing.
        ''' </summary>
        <DataMember()> _
        Public Property tblTeacher As tblTeacher
            Get
                Return _tblTeacher
            End Get
            Set(ByVal value As tblTeacher)
                ' Identity test, so assigning the held teacher again skips FixuptblTeacher and
                ' raises no notification.
                If Not Object.ReferenceEquals(_tblTeacher, value) Then
                    Dim previousValue = _tblTeacher
                    _tblTeacher = value
                    ' The fix-up sees both sides: the old teacher through previousValue and the
                    ' new one through the field already set on the line above.
                    FixuptblTeacher(previousValue)
                    OnNavigationPropertyChanged("tblTeacher")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Venue rooms, the last collection on the contact, created lazily with FixuptblVenueRooms
        ''' attached.
        ''' </summary>
        <DataMember()> _
        Public Property tblVenueRooms As TrackableCollection(Of tblVenueRoom)
            Get
                If _tblVenueRooms Is Nothing Then
                    _tblVenueRooms = New TrackableCollection(Of tblVenueRoom)()
                    AddHandler _tblVenueRooms.CollectionChanged, AddressOf FixuptblVenueRooms
                End If
                Return _tblVenueRooms
            End Get
            Set(ByVal value As TrackableCollection(Of tblVenueRoom))
                ' Replacing this collection with tracking on throws InvalidOperationException, and
                ' the current collection stays in place.
                If Not Object.ReferenceEquals(_tblVenueRooms, value) Then
                    If ChangeTracker.ChangeTrackingEnabled Then
                        Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                    End If
                    If _tblVenueRooms IsNot Nothing Then
                        RemoveHandler _tblVenueRooms.CollectionChanged, AddressOf FixuptblVenueRooms
                    End If
                    _tblVenueRooms = value
                    If _tblVenueRooms IsNot Nothing Then
                        AddHandler _tblVenueRooms.CollectionChanged, AddressOf FixuptblVenueRooms
                    End If
                    ' Reported after the swap and rewiring, matching the order used by every other
                    ' collection setter.
                    OnNavigationPropertyChanged("tblVenueRooms")
                End If
            End Set
        End Property
    End Class
End Namespace
