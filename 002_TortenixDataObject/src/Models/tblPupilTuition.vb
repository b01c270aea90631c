' Represents one pupil tuition record as a self-tracking entity. Its scalar and foreign-key
' properties record original values in an ObjectChangeTracker and raise PropertyChanged. Reference
' properties point at parent entities, and TrackableCollection properties hold dependent child
' rows. Setting a reference runs a Fixup method that moves this object between the parents'
' tblPupilTuitions collections and copies the parent's key into the matching foreign key; setting
' a foreign key drops a loaded parent whose key no longer matches, and collection changes point
' each child back at this object. The IsDeserializing flag, raised by the serialization callbacks,
' turns all of this wiring off while a graph is read, after which tracking is enabled. Clone
' copies the whole reachable graph by serializing and reading it back.
Imports System
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization


Namespace Models

''' <summary>
''' IsReference lets DataContractSerializer keep shared references and the parent-child cycles
''' formed by the navigation properties, rather than duplicating objects or failing on a loop. Each
''' KnownType names a type that may appear in the graph reachable from this class.
''' </summary>
<Serializable>
<DataContract(IsReference:=True)>
<KnownType(GetType(tblBillingType))>
<KnownType(GetType(tblCoachRoute))>
<KnownType(GetType(tblCoachRouteStop))>
<KnownType(GetType(tblDiaryPupil))>
<KnownType(GetType(tblLeaveReason))>
<KnownType(GetType(tblOnlineTuitionLine))>
<KnownType(GetType(tblPupilApplication))>
<KnownType(GetType(tblPupilCourseTuition))>
<KnownType(GetType(tblResourceHireLoan))>
<KnownType(GetType(tblSubsidy))>
<KnownType(GetType(tblPupilTuitionDetail))>
<KnownType(GetType(tblActivityRate))>
<KnownType(GetType(tblPupilWaitingList))>
<KnownType(GetType(tblPupilBillingPeriod))>
<KnownType(GetType(tblPupil))>
<KnownType(GetType(tblDebtor))>
<KnownType(GetType(tblRemission))>
Public Class tblPupilTuition
    Implements IObjectWithChangeTracker, INotifyPropertyChanged

    ''' <summary>
    ''' Every assignment here goes through its property setter, and a setter acts only on values
    ''' that differ from the field default. So only PupilTuitionID (a new Guid), Notes and
    ''' CourseStartGrade (an empty string versus Nothing) run their tracking and notification code.
    ''' PupilID and BillingType stay Guid.Empty, because Nothing converts to the Guid default.
    ''' StartDate, the nullable values, the Byte and the Booleans already equal their defaults.
    ''' </summary>
    Public Sub New()
        ' The key setter reads ChangeTracker, so this first access is what creates the tracker and
        ' attaches HandleObjectStateChanging.
        PupilTuitionID = Guid.NewGuid()
        LeaveReason = Nothing
        PupilID = Nothing
        FinishDate = Nothing
        StartDate = Date.MinValue
        Notes = ""
        CoachRoute = Nothing
        CoachRouteStop = Nothing
        HireID = Nothing
        BillingType = Nothing
        Debtor = Nothing
        ActivityRate = Nothing
        Remission = Nothing
        Subsidy = Nothing
        OnlineTuitionLineID = Nothing
        SuspensionStarts = Nothing
        SuspensionEnds = Nothing
        PrevYearsInTutiion = 0
        CourseStartGrade = ""
        RequiresAudition = False
        UnaccompaniedLeaver = False
    End Sub

#Region "Primitive Properties"

    ''' <summary>
    ''' LatestTeachers and the other auto-properties through LastName are serialized but bypass
    ''' change tracking. Setting them records no original value, raises no PropertyChanged and
    ''' leaves ChangeTracker.State untouched, and they are absent from GetDataboundProperties.
    ''' </summary>
    <DataMember>
    Public Property LatestTeachers As String

    <DataMember>
    Public Property LatestVenue As String

    <DataMember>
    Public Property LatestActivity As String

    <DataMember>
    Public Property FirstName As String

    <DataMember>
    Public Property LastName As String


    ''' <summary>
    ''' CourseID and CourseModuleID behave like the auto-properties above: they are serialized and
    ''' nullable, but outside change tracking and notification.
    ''' </summary>
    <DataMember>
    Public Property CourseID As Guid?

    <DataMember>
    Public Property CourseModuleID As Guid?

#End Region

    ''' <summary>
    ''' Scans tblPupilTuitionDetails once and keeps the detail with the greatest StartDate. Because
    ''' the comparison is strict, the first one enumerated wins a tie: details starting on days 10,
    ''' 20 and 20 of the same month return the first day-20 detail. An empty collection returns
    ''' Nothing. Reading the property creates an empty collection if none exists yet.
    ''' </summary>
    Public Function GetLatestPupilTuitionDetail() As tblPupilTuitionDetail

        Dim RetVal As tblPupilTuitionDetail = Nothing

        For Each _tblPupilTuitionDetail In tblPupilTuitionDetails

            ' The Is Nothing test seeds the search with the first detail; OrElse short-circuits,
            ' so StartDate is never read from a null RetVal.
            If RetVal Is Nothing OrElse RetVal.StartDate < _tblPupilTuitionDetail.StartDate Then
                RetVal = _tblPupilTuitionDetail
            End If

        Next

        Return RetVal
    End Function

    ''' <summary>
    ''' True exactly when FinishDate holds no value. It is computed on each read and is not
    ''' serialized or tracked, and changing FinishDate raises PropertyChanged only for "FinishDate",
    ''' not for this property.
    ''' </summary>
    Public ReadOnly Property IsFinishDateNull() As Boolean
        Get
            If FinishDate.HasValue = True Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the first detail in tblPupilTuitionDetails whose PupilTuitionDetail equals the
    ''' argument. It then returns that detail's provision with the latest FromDate, with the first
    ''' enumerated winning a tie, or Nothing when the detail has no provisions. The FirstOrDefault
    ''' result is dereferenced directly, so the argument must match a loaded detail.
    ''' </summary>
    Public Function GetlatestPupilProvision(PupilTuitionDetail As Guid) As tblPupilProvision

        Dim RetVal As tblPupilProvision = Nothing

        For Each _tblPupilProvision In (From _tblPupilTuitionDetail In tblPupilTuitionDetails Where _tblPupilTuitionDetail.PupilTuitionDetail = PupilTuitionDetail Select _tblPupilTuitionDetail).FirstOrDefault.tblPupilProvisions

            If RetVal Is Nothing OrElse RetVal.FromDate < _tblPupilProvision.FromDate Then
                RetVal = _tblPupilProvision
            End If

        Next


        Return RetVal

    End Function

    ''' <summary>
    ''' Same lookup as GetlatestPupilProvision with the comparison reversed, keeping the earliest
    ''' FromDate. Provisions from days 3, 1 and 1 give the first day-1 provision, since a later
    ''' equal date is not strictly smaller. The key must likewise match a detail in
    ''' tblPupilTuitionDetails.
    ''' </summary>
    Public Function GetFirstPupilProvision(PupilTuitionDetail As Guid) As tblPupilProvision

        Dim RetVal As tblPupilProvision = Nothing

        For Each _tblPupilProvision In (From _tblPupilTuitionDetail In tblPupilTuitionDetails Where _tblPupilTuitionDetail.PupilTuitionDetail = PupilTuitionDetail Select _tblPupilTuitionDetail).FirstOrDefault.tblPupilProvisions

            If RetVal Is Nothing OrElse RetVal.FromDate > _tblPupilProvision.FromDate Then
                RetVal = _tblPupilProvision
            End If

        Next


        Return RetVal

    End Function




    ''' <summary>
    ''' Exposes the key through IObjectWithChangeTracker by reading the backing field directly,
    ''' which holds the same value as PupilTuitionID.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey

        Return _pupilTuitionID
    End Function

    ''' <summary>
    ''' A fixed label, identical for every instance, rather than a value derived from the record.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return "Pupil Tuition"
    End Function
    ''' <summary>
    ''' Builds a new list on each call holding the 20 change-tracked column names. This is the set
    ''' the constructor initialises, minus the PupilTuitionID key; the untracked auto-properties are
    ''' left out. Callers may alter the returned list without affecting later calls. A new tracked
    ''' property appears here only if its name is added by hand.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim _retVal As New List(Of String)
        _retVal.Add("PupilID")
        _retVal.Add("BillingType")
        _retVal.Add("StartDate")
        _retVal.Add("FinishDate")
        _retVal.Add("Notes")
        _retVal.Add("LeaveReason")
        _retVal.Add("CoachRoute")
        _retVal.Add("CoachRouteStop")
        _retVal.Add("HireID")
        _retVal.Add("Debtor")
        _retVal.Add("ActivityRate")
        _retVal.Add("Remission")
        _retVal.Add("Subsidy")
        _retVal.Add("OnlineTuitionLineID")
        _retVal.Add("SuspensionStarts")
        _retVal.Add("SuspensionEnds")
        _retVal.Add("PrevYearsInTutiion")
        _retVal.Add("CourseStartGrade")
        _retVal.Add("RequiresAudition")
        _retVal.Add("UnaccompaniedLeaver")

        Return _retVal
    End Function

    ''' <summary>
    ''' Maps a foreign-key property name to the entity type it refers to, covering the 11 key
    ''' columns listed in GetDataboundProperties. The name is lowered first, so matching ignores
    ''' case: "HireID" becomes "hireid" and yields tblResourceHireLoan. Scalar names, navigation
    ''' names such as "tblPupil", and anything else return Nothing. The argument must not be
    ''' Nothing, since ToLower is called on it.
    ''' </summary>
    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        Select Case ForeignKeyPropertyName.ToLower()
            Case "billingtype"
                Return GetType(tblBillingType)
            Case "coachroute"
                Return GetType(tblCoachRoute)
            Case "coachroutestop"
                Return GetType(tblCoachRouteStop)
            Case "leavereason"
                Return GetType(tblLeaveReason)
            Case "onlinetuitionlineid"
                Return GetType(tblOnlineTuitionLine)
            Case "hireid"
                Return GetType(tblResourceHireLoan)
            Case "subsidy"
                Return GetType(tblSubsidy)
            Case "activityrate"
                Return GetType(tblActivityRate)
            Case "pupilid"
                Return GetType(tblPupil)
            Case "debtor"
                Return GetType(tblDebtor)
            Case "remission"
                Return GetType(tblRemission)
        End Select

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns a fixed name equal to the tblPupilTuitions collection name that the parent entities
    ''' expose and that the Fixup methods below add this object to.
    ''' </summary>
    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
        Return "tblPupilTuitions"
    End Function
    ''' <summary>
    ''' Routes a child entity to its collection by comparing exact runtime types, so a subclass of a
    ''' listed type, like any unlisted type, reaches Case Else and returns False with nothing
    ''' changed. Adding through the collection raises CollectionChanged, so the matching Fixup
    ''' handler points the child at this object and, when tracking is on, records the addition.
    ''' </summary>
    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        Select Case Entity.[GetType]()
            Case GetType(tblDiaryPupil)
                Me.tblDiaryPupils.Add(DirectCast(Entity, tblDiaryPupil))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Add(DirectCast(Entity, tblPupilApplication))
                Return True
            Case GetType(tblPupilCourseTuition)
                Me.tblPupilCourseTuitions.Add(DirectCast(Entity, tblPupilCourseTuition))
                Return True
            Case GetType(tblPupilTuitionDetail)
                Me.tblPupilTuitionDetails.Add(DirectCast(Entity, tblPupilTuitionDetail))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Add(DirectCast(Entity, tblPupilWaitingList))
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriods.Add(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Uses the same routing as AddEntityToCollection. It returns True for every listed type even
    ''' if the entity was not in the collection, because the result of Remove is not examined. An
    ''' actual removal reaches the handler's OldItems branch, which detaches the child only if it
    ''' still points here.
    ''' </summary>
    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection

        Select Case Entity.[GetType]()
            Case GetType(tblDiaryPupil)
                Me.tblDiaryPupils.Remove(DirectCast(Entity, tblDiaryPupil))
                Return True
            Case GetType(tblPupilApplication)
                Me.tblPupilApplications.Remove(DirectCast(Entity, tblPupilApplication))
                Return True
            Case GetType(tblPupilCourseTuition)
                Me.tblPupilCourseTuitions.Remove(DirectCast(Entity, tblPupilCourseTuition))
                Return True
            Case GetType(tblPupilTuitionDetail)
                Me.tblPupilTuitionDetails.Remove(DirectCast(Entity, tblPupilTuitionDetail))
                Return True
            Case GetType(tblPupilWaitingList)
                Me.tblPupilWaitingLists.Remove(DirectCast(Entity, tblPupilWaitingList))
                Return True
            Case GetType(tblPupilBillingPeriod)
                Me.tblPupilBillingPeriods.Remove(DirectCast(Entity, tblPupilBillingPeriod))
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to memory with DataContractSerializer and reading
    ''' it back. Every DataMember reachable from here is copied, including the parents, the child
    ''' collections and the ChangeTracker property, with shared references kept. The copy passes
    ''' through OnDeserializingMethod and OnDeserializedMethod, so its fixups stay idle while it is
    ''' read and its tracking is on afterwards.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim serializer = New DataContractSerializer(GetType(tblPupilTuition))

        Using memoryStream = New MemoryStream()
            serializer.WriteObject(memoryStream, Me)
            ' Rewinds to the start so ReadObject reads what WriteObject just wrote, not the empty
            ' end of the stream.
            memoryStream.Position = 0
            Return CType(serializer.ReadObject(memoryStream), tblPupilTuition)
        End Using
    End Function


#Region "Complex Properties"


#End Region

#Region "Primitive Properties"

    ''' <summary>
    ''' The key may change only while tracking is off or the object is in the Added state; otherwise
    ''' the setter throws before storing anything. Unlike the other scalar setters it records no
    ''' original value, though OnPropertyChanged still runs.
    ''' </summary>
    <DataMember>
    Public Property PupilTuitionID() As Guid
        Get
            Return _pupilTuitionID
        End Get
        Set(value As Guid)
            If Not Equals(_pupilTuitionID, value) Then
                If ChangeTracker.ChangeTrackingEnabled AndAlso ChangeTracker.State <> ObjectState.Added Then
                    Throw New InvalidOperationException("The property 'PupilTuitionID' is part of the object's key and cannot be changed. Changes to key properties can only be made when the object is not being tracked or is in the Added state.")
                End If
                _pupilTuitionID = value
                OnPropertyChanged("PupilTuitionID")
            End If
        End Set
    End Property
    Private _pupilTuitionID As Guid

    ''' <summary>
    ''' Records the old key and then, outside deserialization, drops a loaded tblPupil whose PupilID
    ''' differs, so the reference and the key cannot disagree. Dropping it runs FixuptblPupil, which
    ''' removes this object from that pupil's tblPupilTuitions. That fixup has no branch for a
    ''' Nothing reference, so the key is not touched there, and the new value is stored afterwards.
    ''' </summary>
    <DataMember>
    Public Property PupilID() As Guid
        Get
            Return _pupilID
        End Get
        Set(value As Guid)
            If Not Equals(_pupilID, value) Then
                ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                ' While deserializing, the consistency check is skipped so that key and reference
                ' are kept exactly as read, whatever order the members arrive in.
                If Not IsDeserializing Then
                    If tblPupil IsNot Nothing AndAlso Not Equals(tblPupil.PupilID, value) Then
                        tblPupil = Nothing
                    End If
                End If
                _pupilID = value
                OnPropertyChanged("PupilID")
            End If
        End Set
    End Property
    Private _pupilID As Guid

    ''' <summary>
    ''' Follows the PupilID pattern. FixuptblBillingType copies a key only when a reference is
    ''' present, so BillingType keeps its value when tblBillingType is cleared. As a non-nullable
    ''' Guid, an unset billing type reads as Guid.Empty rather than Nothing.
    ''' </summary>
    <DataMember>
    Public Property BillingType() As Guid
        Get
            Return _billingType
        End Get
        Set(value As Guid)
            If Not Equals(_billingType, value) Then
                ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                If Not IsDeserializing Then
                    If tblBillingType IsNot Nothing AndAlso Not Equals(tblBillingType.BillingType, value) Then
                        tblBillingType = Nothing
                    End If
                End If
                _billingType = value
                OnPropertyChanged("BillingType")
            End If
        End Set
    End Property
    Private _billingType As Guid

    ''' <summary>
    ''' A tracked scalar with no related entity: it records the original value, stores the new one,
    ''' and OnPropertyChanged marks the object Modified unless it is Added or Deleted. It starts at
    ''' Date.MinValue.
    ''' </summary>
    <DataMember>
    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            If Not Equals(_startDate, value) Then
                ChangeTracker.RecordOriginalValue("StartDate", _startDate)
                _startDate = value
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As Date

    ''' <summary>
    ''' Object.Equals treats two Nothing values as equal, so clearing an already empty finish date
    ''' raises no notification and records nothing.
    ''' </summary>
    <DataMember>
    Public Property FinishDate() As Date?
        Get
            Return _finishDate
        End Get
        Set(value As Date?)
            If Not Equals(_finishDate, value) Then
                ChangeTracker.RecordOriginalValue("FinishDate", _finishDate)
                _finishDate = value
                OnPropertyChanged("FinishDate")
            End If
        End Set
    End Property
    Private _finishDate As Date?

    ''' <summary>
    ''' Object.Equals tells Nothing and an empty string apart, so switching between them is recorded
    ''' as a change and marks the object Modified.
    ''' </summary>
    <DataMember>
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(value As String)
            If Not Equals(_notes, value) Then
                ChangeTracker.RecordOriginalValue("Notes", _notes)
                _notes = value
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Private _notes As String

    ''' <summary>
    ''' Changing this key while a mismatched tblLeaveReason is loaded nests a second call. Clearing
    ''' the reference runs FixuptblLeaveReason, which sets LeaveReason to Nothing through this same
    ''' setter before the outer call stores its value. Tracing an old key A to a new key B: A is
    ''' recorded, the inner call records A again and stores Nothing with a notification, then the
    ''' outer call stores B and notifies once more.
    ''' </summary>
    <DataMember>
    Public Property LeaveReason() As Guid?
        Get
            Return _leaveReason
        End Get
        Set(value As Guid?)
            If Not Equals(_leaveReason, value) Then
                ChangeTracker.RecordOriginalValue("LeaveReason", _leaveReason)
                If Not IsDeserializing Then
                    If tblLeaveReason IsNot Nothing AndAlso Not Equals(tblLeaveReason.LeaveReason, value) Then
                        tblLeaveReason = Nothing
                    End If
                End If
                _leaveReason = value
                OnPropertyChanged("LeaveReason")
            End If
        End Set
    End Property
    Private _leaveReason As Guid?

    ''' <summary>
    ''' Follows the LeaveReason pattern. Setting the key to a value that differs from a loaded
    ''' route's key drops tblCoachRoute, which takes this tuition out of that route's
    ''' tblPupilTuitions.
    ''' </summary>
    <DataMember>
    Public Property CoachRoute() As Guid?
        Get
            Return _coachRoute
        End Get
        Set(value As Guid?)
            If Not Equals(_coachRoute, value) Then
                ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                If Not IsDeserializing Then
                    If tblCoachRoute IsNot Nothing AndAlso Not Equals(tblCoachRoute.CoachRoute, value) Then
                        tblCoachRoute = Nothing
                    End If
                End If
                _coachRoute = value
                OnPropertyChanged("CoachRoute")
            End If
        End Set
    End Property
    Private _coachRoute As Guid?

    ''' <summary>
    ''' Kept independently of CoachRoute: changing the route leaves CoachRouteStop and
    ''' tblCoachRouteStop as they are, and nothing in this class checks that a stop belongs to the
    ''' chosen route.
    ''' </summary>
    <DataMember>
    Public Property CoachRouteStop() As Guid?
        Get
            Return _coachRouteStop
        End Get
        Set(value As Guid?)
            If Not Equals(_coachRouteStop, value) Then
                ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                If Not IsDeserializing Then
                    If tblCoachRouteStop IsNot Nothing AndAlso Not Equals(tblCoachRouteStop.CoachRouteStop, value) Then
                        tblCoachRouteStop = Nothing
                    End If
                End If
                _coachRouteStop = value
                OnPropertyChanged("CoachRouteStop")
            End If
        End Set
    End Property
    Private _coachRouteStop As Guid?

    ''' <summary>
    ''' The incoming value is compared with the loaded tblResourceHireLoan's HireID to decide
    ''' whether that loan reference must be dropped.
    ''' </summary>
    <DataMember>
    Public Property HireID() As Guid?
        Get
            Return _hireID
        End Get
        Set(value As Guid?)
            If Not Equals(_hireID, value) Then
                ChangeTracker.RecordOriginalValue("HireID", _hireID)
                If Not IsDeserializing Then
                    If tblResourceHireLoan IsNot Nothing AndAlso Not Equals(tblResourceHireLoan.HireID, value) Then
                        tblResourceHireLoan = Nothing
                    End If
                End If
                _hireID = value
                OnPropertyChanged("HireID")
            End If
        End Set
    End Property
    Private _hireID As Guid?

    ''' <summary>
    ''' Same nested-clearing behaviour as LeaveReason when a loaded tblDebtor carries a different
    ''' key.
    ''' </summary>
    <DataMember>
    Public Property Debtor() As Guid?
        Get
            Return _debtor
        End Get
        Set(value As Guid?)
            If Not Equals(_debtor, value) Then
                ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                If Not IsDeserializing Then
                    If tblDebtor IsNot Nothing AndAlso Not Equals(tblDebtor.Debtor, value) Then
                        tblDebtor = Nothing
                    End If
                End If
                _debtor = value
                OnPropertyChanged("Debtor")
            End If
        End Set
    End Property
    Private _debtor As Guid?

    ''' <summary>
    ''' Keeps tblActivityRate only while its ActivityRate equals the new key; otherwise the
    ''' reference is dropped through FixuptblActivityRate.
    ''' </summary>
    <DataMember>
    Public Property ActivityRate() As Guid?
        Get
            Return _activityRate
        End Get
        Set(value As Guid?)
            If Not Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                If Not IsDeserializing Then
                    If tblActivityRate IsNot Nothing AndAlso Not Equals(tblActivityRate.ActivityRate, value) Then
                        tblActivityRate = Nothing
                    End If
                End If
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As Guid?

    ''' <summary>
    ''' Follows the nullable foreign-key pattern; a mismatched tblRemission is released before the
    ''' new key is stored.
    ''' </summary>
    <DataMember>
    Public Property Remission() As Guid?
        Get
            Return _remission
        End Get
        Set(value As Guid?)
            If Not Equals(_remission, value) Then
                ChangeTracker.RecordOriginalValue("Remission", _remission)
                If Not IsDeserializing Then
                    If tblRemission IsNot Nothing AndAlso Not Equals(tblRemission.Remission, value) Then
                        tblRemission = Nothing
                    End If
                End If
                _remission = value
                OnPropertyChanged("Remission")
            End If
        End Set
    End Property
    Private _remission As Guid?

    ''' <summary>
    ''' Follows the nullable foreign-key pattern; a mismatched tblSubsidy is released before the new
    ''' key is stored.
    ''' </summary>
    <DataMember>
    Public Property Subsidy() As Guid?
        Get
            Return _subsidy
        End Get
        Set(value As Guid?)
            If Not Equals(_subsidy, value) Then
                ChangeTracker.RecordOriginalValue("Subsidy", _subsidy)
                If Not IsDeserializing Then
                    If tblSubsidy IsNot Nothing AndAlso Not Equals(tblSubsidy.Subsidy, value) Then
                        tblSubsidy = Nothing
                    End If
                End If
                _subsidy = value
                OnPropertyChanged("Subsidy")
            End If
        End Set
    End Property
    Private _subsidy As Guid?

    ''' <summary>
    ''' Key for tblOnlineTuitionLine; a loaded line whose OnlineTuitionLineID differs is dropped,
    ''' and its fixup then clears this key before the new value is stored.
    ''' </summary>
    <DataMember>
    Public Property OnlineTuitionLineID() As Guid?
        Get
            Return _onlineTuitionLineID
        End Get
        Set(value As Guid?)
            If Not Equals(_onlineTuitionLineID, value) Then
                ChangeTracker.RecordOriginalValue("OnlineTuitionLineID", _onlineTuitionLineID)
                If Not IsDeserializing Then
                    If tblOnlineTuitionLine IsNot Nothing AndAlso Not Equals(tblOnlineTuitionLine.OnlineTuitionLineID, value) Then
                        tblOnlineTuitionLine = Nothing
                    End If
                End If
                _onlineTuitionLineID = value
                OnPropertyChanged("OnlineTuitionLineID")
            End If
        End Set
    End Property
    Private _onlineTuitionLineID As Guid?

    ''' <summary>
    ''' Tracked independently of SuspensionEnds; no code here checks that the start precedes the end
    ''' or falls between StartDate and FinishDate.
    ''' </summary>
    <DataMember>
    Public Property SuspensionStarts() As Date?
        Get
            Return _suspensionStarts
        End Get
        Set(value As Date?)
            If Not Equals(_suspensionStarts, value) Then
                ChangeTracker.RecordOriginalValue("SuspensionStarts", _suspensionStarts)
                _suspensionStarts = value
                OnPropertyChanged("SuspensionStarts")
            End If
        End Set
    End Property
    Private _suspensionStarts As Date?

    ''' <summary>
    ''' Nullable like SuspensionStarts. Each bound is recorded and notified separately, so setting
    ''' both produces two PropertyChanged events.
    ''' </summary>
    <DataMember>
    Public Property SuspensionEnds() As Date?
        Get
            Return _suspensionEnds
        End Get
        Set(value As Date?)
            If Not Equals(_suspensionEnds, value) Then
                ChangeTracker.RecordOriginalValue("SuspensionEnds", _suspensionEnds)
                _suspensionEnds = value
                OnPropertyChanged("SuspensionEnds")
            End If
        End Set
    End Property
    Private _suspensionEnds As Date?

    ''' <summary>
    ''' Held as a Byte, so only counts from 0 to 255 fit. The constructor's 0 equals the default and
    ''' raises nothing.
    ''' </summary>
    <DataMember>
    Public Property PrevYearsInTutiion() As Byte
        Get
            Return _prevYearsInTutiion
        End Get
        Set(value As Byte)
            If Not Equals(_prevYearsInTutiion, value) Then
                ChangeTracker.RecordOriginalValue("PrevYearsInTutiion", _prevYearsInTutiion)
                _prevYearsInTutiion = value
                OnPropertyChanged("PrevYearsInTutiion")
            End If
        End Set
    End Property
    Private _prevYearsInTutiion As Byte

    ''' <summary>
    ''' Compared with Object.Equals, so the constructor's empty string already counts as a change
    ''' from the Nothing default and passes through RecordOriginalValue.
    ''' </summary>
    <DataMember>
    Public Property CourseStartGrade() As String
        Get
            Return _courseStartGrade
        End Get
        Set(value As String)
            If Not Equals(_courseStartGrade, value) Then
                ChangeTracker.RecordOriginalValue("CourseStartGrade", _courseStartGrade)
                _courseStartGrade = value
                OnPropertyChanged("CourseStartGrade")
            End If
        End Set
    End Property
    Private _courseStartGrade As String

    ''' <summary>
    ''' A Boolean flag; the constructor's False equals the default, so only a later change to True
    ''' is recorded and notified.
    ''' </summary>
    <DataMember>
    Public Property RequiresAudition() As Boolean
        Get
            Return _requiresAudition
        End Get
        Set(value As Boolean)
            If Not Equals(_requiresAudition, value) Then
                ChangeTracker.RecordOriginalValue("RequiresAudition", _requiresAudition)
                _requiresAudition = value
                OnPropertyChanged("RequiresAudition")
            End If
        End Set
    End Property
    Private _requiresAudition As Boolean

    ''' <summary>
    ''' Behaves like RequiresAudition: it is recorded and notified only when the value actually
    ''' flips.
    ''' </summary>
    <DataMember>
    Public Property UnaccompaniedLeaver() As Boolean
        Get
            Return _unaccompaniedLeaver
        End Get
        Set(value As Boolean)
            If Not Equals(_unaccompaniedLeaver, value) Then
                ChangeTracker.RecordOriginalValue("UnaccompaniedLeaver", _unaccompaniedLeaver)
                _unaccompaniedLeaver = value
                OnPropertyChanged("UnaccompaniedLeaver")
            End If
        End Set
    End Property
    Private _unaccompaniedLeaver As Boolean

#End Region

#Region "Navigation Properties"

    ''' <summary>
    ''' Compares by reference, so assigning another object with the same key still runs the fixup.
    ''' The new value is stored before FixuptblBillingType runs because the fixup reads the property
    ''' to find the current parent, while previousValue lets it detach from the old one.
    ''' OnNavigationPropertyChanged changes no state; any state change comes from the key setter the
    ''' fixup calls.
    ''' </summary>
    <DataMember>
    Public Property tblBillingType() As tblBillingType
        Get
            Return _tblBillingType
        End Get
        Set(value As tblBillingType)
            If Not _tblBillingType Is value Then
                Dim previousValue = _tblBillingType
                _tblBillingType = value
                FixuptblBillingType(previousValue)
                OnNavigationPropertyChanged("tblBillingType")
            End If
        End Set
    End Property
    Private _tblBillingType As tblBillingType

    ''' <summary>
    ''' Same ordering as tblBillingType. Assigning Nothing here also sets CoachRoute to Nothing,
    ''' because FixuptblCoachRoute is called without skipKeys.
    ''' </summary>
    <DataMember>
    Public Property tblCoachRoute() As tblCoachRoute
        Get
            Return _tblCoachRoute
        End Get
        Set(value As tblCoachRoute)
            If Not _tblCoachRoute Is value Then
                Dim previousValue = _tblCoachRoute
                _tblCoachRoute = value
                FixuptblCoachRoute(previousValue)
                OnNavigationPropertyChanged("tblCoachRoute")
            End If
        End Set
    End Property
    Private _tblCoachRoute As tblCoachRoute

    ''' <summary>
    ''' Assigning a stop copies its CoachRouteStop key through the fixup; the route reference and
    ''' key are not affected.
    ''' </summary>
    <DataMember>
    Public Property tblCoachRouteStop() As tblCoachRouteStop
        Get
            Return _tblCoachRouteStop
        End Get
        Set(value As tblCoachRouteStop)
            If Not _tblCoachRouteStop Is value Then
                Dim previousValue = _tblCoachRouteStop
                _tblCoachRouteStop = value
                FixuptblCoachRouteStop(previousValue)
                OnNavigationPropertyChanged("tblCoachRouteStop")
            End If
        End Set
    End Property
    Private _tblCoachRouteStop As tblCoachRouteStop

    ''' <summary>
    ''' Created on first read with the fixup handler attached, so callers can add children without
    ''' initialising the collection, and every later change is wired back to this tuition.
    ''' </summary>
    <DataMember>
    Public Property tblDiaryPupils() As TrackableCollection(Of tblDiaryPupil)
        Get
            If _tblDiaryPupils Is Nothing Then
                _tblDiaryPupils = New TrackableCollection(Of tblDiaryPupil)()
                AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
            End If
            Return _tblDiaryPupils
        End Get
        Set(value As TrackableCollection(Of tblDiaryPupil))
            ' The collection can be replaced only while tracking is off. The handler moves from
            ' the old collection to the new one, but adding a handler raises no CollectionChanged,
            ' so children already in the new collection do not have tblPupilTuition set by this
            ' swap.
            If Not ReferenceEquals(_tblDiaryPupils, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblDiaryPupils IsNot Nothing Then
                    RemoveHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                _tblDiaryPupils = value
                If _tblDiaryPupils IsNot Nothing Then
                    AddHandler _tblDiaryPupils.CollectionChanged, AddressOf FixuptblDiaryPupils
                End If
                OnNavigationPropertyChanged("tblDiaryPupils")
            End If
        End Set
    End Property
    Private _tblDiaryPupils As TrackableCollection(Of tblDiaryPupil)

    ''' <summary>
    ''' Same reference pattern. Clearing it also clears LeaveReason through FixuptblLeaveReason, and
    ''' this is the path by which the LeaveReason setter triggers its nested call.
    ''' </summary>
    <DataMember>
    Public Property tblLeaveReason() As tblLeaveReason
        Get
            Return _tblLeaveReason
        End Get
        Set(value As tblLeaveReason)
            If Not _tblLeaveReason Is value Then
                Dim previousValue = _tblLeaveReason
                _tblLeaveReason = value
                FixuptblLeaveReason(previousValue)
                OnNavigationPropertyChanged("tblLeaveReason")
            End If
        End Set
    End Property
    Private _tblLeaveReason As tblLeaveReason

    ''' <summary>
    ''' Assigning a line both adds this tuition to the line's tblPupilTuitions and copies its
    ''' OnlineTuitionLineID into the key.
    ''' </summary>
    <DataMember>
    Public Property tblOnlineTuitionLine() As tblOnlineTuitionLine
        Get
            Return _tblOnlineTuitionLine
        End Get
        Set(value As tblOnlineTuitionLine)
            If Not _tblOnlineTuitionLine Is value Then
                Dim previousValue = _tblOnlineTuitionLine
                _tblOnlineTuitionLine = value
                FixuptblOnlineTuitionLine(previousValue)
                OnNavigationPropertyChanged("tblOnlineTuitionLine")
            End If
        End Set
    End Property
    Private _tblOnlineTuitionLine As tblOnlineTuitionLine

    ''' <summary>
    ''' Lazily created like tblDiaryPupils, so the getter never returns Nothing unless a caller
    ''' assigns Nothing while tracking is off.
    ''' </summary>
    <DataMember>
    Public Property tblPupilApplications() As TrackableCollection(Of tblPupilApplication)
        Get
            If _tblPupilApplications Is Nothing Then
                _tblPupilApplications = New TrackableCollection(Of tblPupilApplication)()
                AddHandler _tblPupilApplications.CollectionChanged, AddressOf FixuptblPupilApplications
            End If
            Return _tblPupilApplications
        End Get
        Set(value As TrackableCollection(Of tblPupilApplication))
            ' Swapping collections follows the same rule as tblDiaryPupils: it throws while
            ' tracking is on and does not relink existing items.
            If Not ReferenceEquals(_tblPupilApplications, value) Then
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
    Private _tblPupilApplications As TrackableCollection(Of tblPupilApplication)

    ''' <summary>
    ''' Lazily created with FixuptblPupilCourseTuitions attached; AddEntityToCollection and
    ''' RemoveEntityFromCollection reach this collection for tblPupilCourseTuition children.
    ''' </summary>
    <DataMember>
    Public Property tblPupilCourseTuitions() As TrackableCollection(Of tblPupilCourseTuition)
        Get
            If _tblPupilCourseTuitions Is Nothing Then
                _tblPupilCourseTuitions = New TrackableCollection(Of tblPupilCourseTuition)()
                AddHandler _tblPupilCourseTuitions.CollectionChanged, AddressOf FixuptblPupilCourseTuitions
            End If
            Return _tblPupilCourseTuitions
        End Get
        Set(value As TrackableCollection(Of tblPupilCourseTuition))
            If Not ReferenceEquals(_tblPupilCourseTuitions, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilCourseTuitions IsNot Nothing Then
                    RemoveHandler _tblPupilCourseTuitions.CollectionChanged, AddressOf FixuptblPupilCourseTuitions
                End If
                _tblPupilCourseTuitions = value
                If _tblPupilCourseTuitions IsNot Nothing Then
                    AddHandler _tblPupilCourseTuitions.CollectionChanged, AddressOf FixuptblPupilCourseTuitions
                End If
                OnNavigationPropertyChanged("tblPupilCourseTuitions")
            End If
        End Set
    End Property
    Private _tblPupilCourseTuitions As TrackableCollection(Of tblPupilCourseTuition)

    ''' <summary>
    ''' Holds the loan whose HireID the fixup copies into the HireID key; clearing it clears HireID
    ''' as well.
    ''' </summary>
    <DataMember>
    Public Property tblResourceHireLoan() As tblResourceHireLoan
        Get
            Return _tblResourceHireLoan
        End Get
        Set(value As tblResourceHireLoan)
            If Not _tblResourceHireLoan Is value Then
                Dim previousValue = _tblResourceHireLoan
                _tblResourceHireLoan = value
                FixuptblResourceHireLoan(previousValue)
                OnNavigationPropertyChanged("tblResourceHireLoan")
            End If
        End Set
    End Property
    Private _tblResourceHireLoan As tblResourceHireLoan

    ''' <summary>
    ''' Same reference pattern; FixuptblSubsidy keeps the Subsidy key and the parent's
    ''' tblPupilTuitions in step.
    ''' </summary>
    <DataMember>
    Public Property tblSubsidy() As tblSubsidy
        Get
            Return _tblSubsidy
        End Get
        Set(value As tblSubsidy)
            If Not _tblSubsidy Is value Then
                Dim previousValue = _tblSubsidy
                _tblSubsidy = value
                FixuptblSubsidy(previousValue)
                OnNavigationPropertyChanged("tblSubsidy")
            End If
        End Set
    End Property
    Private _tblSubsidy As tblSubsidy

    ''' <summary>
    ''' The collection read by GetLatestPupilTuitionDetail and the provision lookups; reading it
    ''' there creates it empty if it did not exist.
    ''' </summary>
    <DataMember>
    Public Property tblPupilTuitionDetails() As TrackableCollection(Of tblPupilTuitionDetail)
        Get
            If _tblPupilTuitionDetails Is Nothing Then
                _tblPupilTuitionDetails = New TrackableCollection(Of tblPupilTuitionDetail)()
                AddHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
            End If
            Return _tblPupilTuitionDetails
        End Get
        Set(value As TrackableCollection(Of tblPupilTuitionDetail))
            If Not ReferenceEquals(_tblPupilTuitionDetails, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilTuitionDetails IsNot Nothing Then
                    RemoveHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
                End If
                _tblPupilTuitionDetails = value
                If _tblPupilTuitionDetails IsNot Nothing Then
                    AddHandler _tblPupilTuitionDetails.CollectionChanged, AddressOf FixuptblPupilTuitionDetails
                End If
                OnNavigationPropertyChanged("tblPupilTuitionDetails")
            End If
        End Set
    End Property
    Private _tblPupilTuitionDetails As TrackableCollection(Of tblPupilTuitionDetail)

    ''' <summary>
    ''' Same reference pattern; FixuptblActivityRate copies or clears the ActivityRate key.
    ''' </summary>
    <DataMember>
    Public Property tblActivityRate() As tblActivityRate
        Get
            Return _tblActivityRate
        End Get
        Set(value As tblActivityRate)
            If Not _tblActivityRate Is value Then
                Dim previousValue = _tblActivityRate
                _tblActivityRate = value
                FixuptblActivityRate(previousValue)
                OnNavigationPropertyChanged("tblActivityRate")
            End If
        End Set
    End Property
    Private _tblActivityRate As tblActivityRate

    ''' <summary>
    ''' Lazily created with FixuptblPupilWaitingLists attached; replacing it is refused while
    ''' tracking is enabled.
    ''' </summary>
    <DataMember>
    Public Property tblPupilWaitingLists() As TrackableCollection(Of tblPupilWaitingList)
        Get
            If _tblPupilWaitingLists Is Nothing Then
                _tblPupilWaitingLists = New TrackableCollection(Of tblPupilWaitingList)()
                AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
            End If
            Return _tblPupilWaitingLists
        End Get
        Set(value As TrackableCollection(Of tblPupilWaitingList))
            If Not ReferenceEquals(_tblPupilWaitingLists, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilWaitingLists IsNot Nothing Then
                    RemoveHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                _tblPupilWaitingLists = value
                If _tblPupilWaitingLists IsNot Nothing Then
                    AddHandler _tblPupilWaitingLists.CollectionChanged, AddressOf FixuptblPupilWaitingLists
                End If
                OnNavigationPropertyChanged("tblPupilWaitingLists")
            End If
        End Set
    End Property
    Private _tblPupilWaitingLists As TrackableCollection(Of tblPupilWaitingList)

    ''' <summary>
    ''' Lazily created with FixuptblPupilBillingPeriods attached; children added here have
    ''' tblPupilTuition set to this object.
    ''' </summary>
    <DataMember>
    Public Property tblPupilBillingPeriods() As TrackableCollection(Of tblPupilBillingPeriod)
        Get
            If _tblPupilBillingPeriods Is Nothing Then
                _tblPupilBillingPeriods = New TrackableCollection(Of tblPupilBillingPeriod)()
                AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
            End If
            Return _tblPupilBillingPeriods
        End Get
        Set(value As TrackableCollection(Of tblPupilBillingPeriod))
            If Not ReferenceEquals(_tblPupilBillingPeriods, value) Then
                If ChangeTracker.ChangeTrackingEnabled Then
                    Throw New InvalidOperationException("Cannot set the FixupChangeTrackingCollection when ChangeTracking is enabled")
                End If
                If _tblPupilBillingPeriods IsNot Nothing Then
                    RemoveHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                _tblPupilBillingPeriods = value
                If _tblPupilBillingPeriods IsNot Nothing Then
                    AddHandler _tblPupilBillingPeriods.CollectionChanged, AddressOf FixuptblPupilBillingPeriods
                End If
                OnNavigationPropertyChanged("tblPupilBillingPeriods")
            End If
        End Set
    End Property
    Private _tblPupilBillingPeriods As TrackableCollection(Of tblPupilBillingPeriod)

    ''' <summary>
    ''' Assigning a pupil copies its PupilID into the key. Clearing it keeps PupilID, since
    ''' FixuptblPupil has no clearing branch.
    ''' </summary>
    <DataMember>
    Public Property tblPupil() As tblPupil
        Get
            Return _tblPupil
        End Get
        Set(value As tblPupil)
            If Not _tblPupil Is value Then
                Dim previousValue = _tblPupil
                _tblPupil = value
                FixuptblPupil(previousValue)
                OnNavigationPropertyChanged("tblPupil")
            End If
        End Set
    End Property
    Private _tblPupil As tblPupil

    ''' <summary>
    ''' Same reference pattern; clearing tblDebtor also clears the Debtor key.
    ''' </summary>
    <DataMember>
    Public Property tblDebtor() As tblDebtor
        Get
            Return _tblDebtor
        End Get
        Set(value As tblDebtor)
            If Not _tblDebtor Is value Then
                Dim previousValue = _tblDebtor
                _tblDebtor = value
                FixuptblDebtor(previousValue)
                OnNavigationPropertyChanged("tblDebtor")
            End If
        End Set
    End Property
    Private _tblDebtor As tblDebtor

    ''' <summary>
    ''' Same reference pattern; clearing tblRemission also clears the Remission key.
    ''' </summary>
    <DataMember>
    Public Property tblRemission() As tblRemission
        Get
            Return _tblRemission
        End Get
        Set(value As tblRemission)
            If Not _tblRemission Is value Then
                Dim previousValue = _tblRemission
                _tblRemission = value
                FixuptblRemission(previousValue)
                OnNavigationPropertyChanged("tblRemission")
            End If
        End Set
    End Property
    Private _tblRemission As tblRemission

#End Region

#Region "ChangeTracking"

    ''' <summary>
    ''' Moves the state to Modified except when the object is Added or Deleted, so a pending insert
    ''' or delete is not turned into an update. An Unchanged object becomes Modified on its first
    ''' real change.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As [String])
        If ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted Then
            ChangeTracker.State = ObjectState.Modified
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Used only by the navigation setters. It notifies listeners without touching
    ''' ChangeTracker.State, which changes only when a fixup assigns a key through its setter.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As [String])
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private, so listeners can subscribe only through the INotifyPropertyChanged
    ''' interface.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Created on first read. On assignment, the ObjectStateChanging handler moves from the old
    ''' tracker to the new one, so only the current tracker can trigger ClearNavigationProperties.
    ''' Assigning Nothing detaches the handler, and the next read creates a fresh tracker.
    ''' </summary>
    <DataMember>
    Public Property ChangeTracker() As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
        Get
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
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
    ''' Excluded from binary serialization; DataContractSerializer reaches the tracker through the
    ''' DataMember property instead, whose setter rewires the handler on read.
    ''' </summary>
    <NonSerialized>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Clears every relationship when the tracker reports a change to Deleted, so parents and
    ''' children stop referencing this object; all other state changes are ignored.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub
    ''' <summary>
    ''' Raised for the duration of a DataContract read. The key setters and every Fixup method test
    ''' it, so relationships are not rewired or recorded while members arrive one at a time.
    ''' </summary>
    Private _isDeserializing As Boolean
    Protected Property IsDeserializing As Boolean
        Get
            Return _isDeserializing
        End Get
        Private Set(value As Boolean)
            _isDeserializing = value
        End Set
    End Property
    ''' <summary>
    ''' Runs before any member is read, so the setters the serializer calls already see
    ''' IsDeserializing as True. The serializer creates the instance without running New, so the
    ''' constructor's defaults, including a new PupilTuitionID, do not apply to read objects.
    ''' </summary>
    <OnDeserializing>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        IsDeserializing = True
    End Sub
    ''' <summary>
    ''' Ends the quiet period and turns tracking on, so a freshly read object, including each Clone
    ''' result, is tracked from the start. From then on, changing PupilTuitionID throws unless the
    ''' state is Added.
    ''' </summary>
    <OnDeserialized>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        IsDeserializing = False
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Clears each reference and empties each child collection through the public properties, so
    ''' the Fixup methods run. This object leaves each parent's tblPupilTuitions, and the nullable
    ''' keys become Nothing. PupilID and BillingType keep their values, because their fixups have no
    ''' clearing branch. It is Overridable so a derived type can clear extra relationships.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
        tblBillingType = Nothing
        tblCoachRoute = Nothing
        tblCoachRouteStop = Nothing
        tblDiaryPupils.Clear()
        tblLeaveReason = Nothing
        tblOnlineTuitionLine = Nothing
        tblPupilApplications.Clear()
        tblPupilCourseTuitions.Clear()
        tblResourceHireLoan = Nothing
        tblSubsidy = Nothing
        tblPupilTuitionDetails.Clear()
        tblActivityRate = Nothing
        tblPupilWaitingLists.Clear()
        tblPupilBillingPeriods.Clear()
        tblPupil = Nothing
        tblDebtor = Nothing
        tblRemission = Nothing
    End Sub

#End Region

#Region "Association Fixup"

    ''' <summary>
    ''' Keeps both sides of the billing-type link in step: it detaches this object from the previous
    ''' parent's tblPupilTuitions, attaches it to the new parent if absent, and copies the parent's
    ''' key into BillingType. There is no skipKeys parameter and no else branch, so clearing the
    ''' reference leaves BillingType unchanged.
    ''' </summary>
    Private Sub FixuptblBillingType(previousValue As tblBillingType)
        If (IsDeserializing) Then
            Return
        End If
        ' The Contains checks keep each step idempotent, so running the fixup again for the same
        ' parent neither removes twice nor adds a duplicate entry.
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblBillingType) Is Nothing) Then
            If Not tblBillingType.tblPupilTuitions.Contains(Me) Then
                tblBillingType.tblPupilTuitions.Add(Me)
            End If
            ' Going through the BillingType setter records the old key and marks the object
            ' Modified. That setter then finds tblBillingType already matching and keeps it.
            BillingType = tblBillingType.BillingType
        End If
        ' Recording of the original reference: if the stored original for this navigation is the
        ' very object now assigned, the change has been reverted and the entry is removed;
        ' otherwise previousValue is recorded. For example, A to B records A, and going back from
        ' B to A finds A stored and removes it.
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblBillingType") AndAlso (ChangeTracker.OriginalValues("tblBillingType") Is tblBillingType) Then
                ChangeTracker.OriginalValues.Remove("tblBillingType")
            Else
                ChangeTracker.RecordOriginalValue("tblBillingType", previousValue)
            End If
            ' A parent attached while this object is tracked gets StartTracking called if its own
            ' tracker reports tracking as disabled, so both sides of the link are tracked.
            If (Not (tblBillingType) Is Nothing) AndAlso Not tblBillingType.ChangeTracker.ChangeTrackingEnabled Then
                tblBillingType.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the billing-type fixup, a Nothing reference clears CoachRoute unless skipKeys is
    ''' True. Every call in this file passes only previousValue, so in those calls the key is
    ''' cleared along with the reference.
    ''' </summary>
    Private Sub FixuptblCoachRoute(previousValue As tblCoachRoute, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblCoachRoute) Is Nothing) Then
            If Not tblCoachRoute.tblPupilTuitions.Contains(Me) Then
                tblCoachRoute.tblPupilTuitions.Add(Me)
            End If
            ' Copying through the setter means the CoachRoute setter's mismatch check passes,
            ' because tblCoachRoute already carries this key.
            CoachRoute = tblCoachRoute.CoachRoute
        ElseIf Not skipKeys Then
            CoachRoute = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCoachRoute") AndAlso (ChangeTracker.OriginalValues("tblCoachRoute") Is tblCoachRoute) Then
                ChangeTracker.OriginalValues.Remove("tblCoachRoute")
            Else
                ChangeTracker.RecordOriginalValue("tblCoachRoute", previousValue)
            End If
            If (Not (tblCoachRoute) Is Nothing) AndAlso Not tblCoachRoute.ChangeTracker.ChangeTrackingEnabled Then
                tblCoachRoute.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps as FixuptblCoachRoute for the stop: move between parents' tblPupilTuitions,
    ''' sync CoachRouteStop, then record the original reference.
    ''' </summary>
    Private Sub FixuptblCoachRouteStop(previousValue As tblCoachRouteStop, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblCoachRouteStop) Is Nothing) Then
            If Not tblCoachRouteStop.tblPupilTuitions.Contains(Me) Then
                tblCoachRouteStop.tblPupilTuitions.Add(Me)
            End If
            CoachRouteStop = tblCoachRouteStop.CoachRouteStop
        ElseIf Not skipKeys Then
            CoachRouteStop = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblCoachRouteStop") AndAlso (ChangeTracker.OriginalValues("tblCoachRouteStop") Is tblCoachRouteStop) Then
                ChangeTracker.OriginalValues.Remove("tblCoachRouteStop")
            Else
                ChangeTracker.RecordOriginalValue("tblCoachRouteStop", previousValue)
            End If
            If (Not (tblCoachRouteStop) Is Nothing) AndAlso Not tblCoachRouteStop.ChangeTracker.ChangeTrackingEnabled Then
                tblCoachRouteStop.StartTracking()
            End If
        End If
    End Sub

    Private Sub FixuptblLeaveReason(previousValue As tblLeaveReason, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblLeaveReason) Is Nothing) Then
            If Not tblLeaveReason.tblPupilTuitions.Contains(Me) Then
                tblLeaveReason.tblPupilTuitions.Add(Me)
            End If
            LeaveReason = tblLeaveReason.LeaveReason
        ElseIf Not skipKeys Then
            LeaveReason = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblLeaveReason") AndAlso (ChangeTracker.OriginalValues("tblLeaveReason") Is tblLeaveReason) Then
                ChangeTracker.OriginalValues.Remove("tblLeaveReason")
            Else
                ChangeTracker.RecordOriginalValue("tblLeaveReason", previousValue)
            End If
            If (Not (tblLeaveReason) Is Nothing) AndAlso Not tblLeaveReason.ChangeTracker.ChangeTrackingEnabled Then
                tblLeaveReason.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the online tuition line, syncing OnlineTuitionLineID from the assigned
    ''' line or clearing it.
    ''' </summary>
    Private Sub FixuptblOnlineTuitionLine(previousValue As tblOnlineTuitionLine, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblOnlineTuitionLine) Is Nothing) Then
            If Not tblOnlineTuitionLine.tblPupilTuitions.Contains(Me) Then
                tblOnlineTuitionLine.tblPupilTuitions.Add(Me)
            End If
            OnlineTuitionLineID = tblOnlineTuitionLine.OnlineTuitionLineID
        ElseIf Not skipKeys Then
            OnlineTuitionLineID = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblOnlineTuitionLine") AndAlso (ChangeTracker.OriginalValues("tblOnlineTuitionLine") Is tblOnlineTuitionLine) Then
                ChangeTracker.OriginalValues.Remove("tblOnlineTuitionLine")
            Else
                ChangeTracker.RecordOriginalValue("tblOnlineTuitionLine", previousValue)
            End If
            If (Not (tblOnlineTuitionLine) Is Nothing) AndAlso Not tblOnlineTuitionLine.ChangeTracker.ChangeTrackingEnabled Then
                tblOnlineTuitionLine.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the hire loan; the key copied is the loan's HireID.
    ''' </summary>
    Private Sub FixuptblResourceHireLoan(previousValue As tblResourceHireLoan, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblResourceHireLoan) Is Nothing) Then
            If Not tblResourceHireLoan.tblPupilTuitions.Contains(Me) Then
                tblResourceHireLoan.tblPupilTuitions.Add(Me)
            End If
            HireID = tblResourceHireLoan.HireID
        ElseIf Not skipKeys Then
            HireID = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblResourceHireLoan") AndAlso (ChangeTracker.OriginalValues("tblResourceHireLoan") Is tblResourceHireLoan) Then
                ChangeTracker.OriginalValues.Remove("tblResourceHireLoan")
            Else
                ChangeTracker.RecordOriginalValue("tblResourceHireLoan", previousValue)
            End If
            If (Not (tblResourceHireLoan) Is Nothing) AndAlso Not tblResourceHireLoan.ChangeTracker.ChangeTrackingEnabled Then
                tblResourceHireLoan.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the subsidy, syncing the Subsidy key.
    ''' </summary>
    Private Sub FixuptblSubsidy(previousValue As tblSubsidy, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblSubsidy) Is Nothing) Then
            If Not tblSubsidy.tblPupilTuitions.Contains(Me) Then
                tblSubsidy.tblPupilTuitions.Add(Me)
            End If
            Subsidy = tblSubsidy.Subsidy
        ElseIf Not skipKeys Then
            Subsidy = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblSubsidy") AndAlso (ChangeTracker.OriginalValues("tblSubsidy") Is tblSubsidy) Then
                ChangeTracker.OriginalValues.Remove("tblSubsidy")
            Else
                ChangeTracker.RecordOriginalValue("tblSubsidy", previousValue)
            End If
            If (Not (tblSubsidy) Is Nothing) AndAlso Not tblSubsidy.ChangeTracker.ChangeTrackingEnabled Then
                tblSubsidy.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the activity rate, syncing the ActivityRate key.
    ''' </summary>
    Private Sub FixuptblActivityRate(previousValue As tblActivityRate, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblActivityRate) Is Nothing) Then
            If Not tblActivityRate.tblPupilTuitions.Contains(Me) Then
                tblActivityRate.tblPupilTuitions.Add(Me)
            End If
            ActivityRate = tblActivityRate.ActivityRate
        ElseIf Not skipKeys Then
            ActivityRate = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblActivityRate") AndAlso (ChangeTracker.OriginalValues("tblActivityRate") Is tblActivityRate) Then
                ChangeTracker.OriginalValues.Remove("tblActivityRate")
            Else
                ChangeTracker.RecordOriginalValue("tblActivityRate", previousValue)
            End If
            If (Not (tblActivityRate) Is Nothing) AndAlso Not tblActivityRate.ChangeTracker.ChangeTrackingEnabled Then
                tblActivityRate.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no clearing branch, like FixuptblBillingType, so unsetting tblPupil keeps PupilID; the
    ''' parent's PupilID is copied whenever a pupil is assigned.
    ''' </summary>
    Private Sub FixuptblPupil(previousValue As tblPupil)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblPupil) Is Nothing) Then
            If Not tblPupil.tblPupilTuitions.Contains(Me) Then
                tblPupil.tblPupilTuitions.Add(Me)
            End If
            PupilID = tblPupil.PupilID
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblPupil") AndAlso (ChangeTracker.OriginalValues("tblPupil") Is tblPupil) Then
                ChangeTracker.OriginalValues.Remove("tblPupil")
            Else
                ChangeTracker.RecordOriginalValue("tblPupil", previousValue)
            End If
            If (Not (tblPupil) Is Nothing) AndAlso Not tblPupil.ChangeTracker.ChangeTrackingEnabled Then
                tblPupil.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the debtor, syncing the Debtor key or clearing it when the reference is
    ''' cleared.
    ''' </summary>
    Private Sub FixuptblDebtor(previousValue As tblDebtor, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblDebtor) Is Nothing) Then
            If Not tblDebtor.tblPupilTuitions.Contains(Me) Then
                tblDebtor.tblPupilTuitions.Add(Me)
            End If
            Debtor = tblDebtor.Debtor
        ElseIf Not skipKeys Then
            Debtor = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblDebtor") AndAlso (ChangeTracker.OriginalValues("tblDebtor") Is tblDebtor) Then
                ChangeTracker.OriginalValues.Remove("tblDebtor")
            Else
                ChangeTracker.RecordOriginalValue("tblDebtor", previousValue)
            End If
            If (Not (tblDebtor) Is Nothing) AndAlso Not tblDebtor.ChangeTracker.ChangeTrackingEnabled Then
                tblDebtor.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same three steps for the remission, syncing the Remission key or clearing it when the
    ''' reference is cleared.
    ''' </summary>
    Private Sub FixuptblRemission(previousValue As tblRemission, Optional skipKeys As Boolean = False)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (previousValue) Is Nothing) AndAlso previousValue.tblPupilTuitions.Contains(Me) Then
            previousValue.tblPupilTuitions.Remove(Me)
        End If
        If (Not (tblRemission) Is Nothing) Then
            If Not tblRemission.tblPupilTuitions.Contains(Me) Then
                tblRemission.tblPupilTuitions.Add(Me)
            End If
            Remission = tblRemission.Remission
        ElseIf Not skipKeys Then
            Remission = Nothing
        End If
        If ChangeTracker.ChangeTrackingEnabled Then
            If ChangeTracker.OriginalValues.ContainsKey("tblRemission") AndAlso (ChangeTracker.OriginalValues("tblRemission") Is tblRemission) Then
                ChangeTracker.OriginalValues.Remove("tblRemission")
            Else
                ChangeTracker.RecordOriginalValue("tblRemission", previousValue)
            End If
            If (Not (tblRemission) Is Nothing) AndAlso Not tblRemission.ChangeTracker.ChangeTrackingEnabled Then
                tblRemission.StartTracking()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles tblDiaryPupils changes. Each added child is pointed at this tuition, made to track
    ''' if this object tracks, and recorded as an addition. Each removed child is detached only if
    ''' it still refers to this object, so a child already moved to another tuition keeps its new
    ''' parent. Both NewItems and OldItems are checked because a replace reports both.
    ''' </summary>
    Private Sub FixuptblDiaryPupils(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblDiaryPupil In e.NewItems
                item.tblPupilTuition = Me
                ' Additions are recorded only while this object tracks, so children added before
                ' tracking starts leave no entry in the tracker.
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblDiaryPupil In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblDiaryPupils", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling for tblPupilApplications: set the back-reference, start tracking, and record
    ''' additions and removals under the collection's name.
    ''' </summary>
    Private Sub FixuptblPupilApplications(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblPupilApplication In e.NewItems
                item.tblPupilTuition = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblPupilApplication In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilApplications", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling for tblPupilCourseTuitions; the name passed to the tracker must match the
    ''' property name.
    ''' </summary>
    Private Sub FixuptblPupilCourseTuitions(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblPupilCourseTuition In e.NewItems
                item.tblPupilTuition = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilCourseTuitions", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblPupilCourseTuition In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilCourseTuitions", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling for tblPupilTuitionDetails, the collection the lookup methods read.
    ''' </summary>
    Private Sub FixuptblPupilTuitionDetails(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblPupilTuitionDetail In e.NewItems
                item.tblPupilTuition = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilTuitionDetails", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblPupilTuitionDetail In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilTuitionDetails", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling for tblPupilWaitingLists; an entry removed while pointing at another tuition
    ''' only has its removal recorded.
    ''' </summary>
    Private Sub FixuptblPupilWaitingLists(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblPupilWaitingList In e.NewItems
                item.tblPupilTuition = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblPupilWaitingList In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilWaitingLists", item)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same handling for tblPupilBillingPeriods; additions start the child's tracking before being
    ''' recorded here.
    ''' </summary>
    Private Sub FixuptblPupilBillingPeriods(sender As Object, e As NotifyCollectionChangedEventArgs)
        If (IsDeserializing) Then
            Return
        End If
        If (Not (e.NewItems) Is Nothing) Then
            For Each item As tblPupilBillingPeriod In e.NewItems
                item.tblPupilTuition = Me
                If ChangeTracker.ChangeTrackingEnabled Then
                    If Not item.ChangeTracker.ChangeTrackingEnabled Then
                        item.StartTracking()
                    End If
                    ChangeTracker.RecordAdditionToCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If
        If (Not (e.OldItems) Is Nothing) Then
            For Each item As tblPupilBillingPeriod In e.OldItems
                If ReferenceEquals(item.tblPupilTuition, Me) Then
                    item.tblPupilTuition = Nothing
                End If
                If ChangeTracker.ChangeTrackingEnabled Then
                    ChangeTracker.RecordRemovalFromCollectionProperties("tblPupilBillingPeriods", item)
                End If
            Next
        End If
    End Sub

#End Region

End Class




End Namespace
