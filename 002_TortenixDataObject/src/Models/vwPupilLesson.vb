' Holds one wide record of 96 values as an entity that tracks its own edits and can travel through
' data-contract serialization. Every property setter follows the same path: it compares the new
' value with the backing field, gives the old value to the shared ObjectChangeTracker, stores the
' new value, then calls OnPropertyChanged, which sets the tracker state to Modified unless it is
' Added or Deleted and raises PropertyChanged. The tracker is created on first access and wired to
' HandleObjectStateChanging, which clears navigation properties when the state is about to become
' Deleted. The deserialization callbacks toggle IsDeserializing and switch tracking back on, and
' Clone depends on them by sending the object through a DataContractSerializer and reading it
' back.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace Models

    ''' <summary>
    ''' Serializable allows field-based serializers to handle the type, while DataContract with
    ''' IsReference:=True makes DataContractSerializer write each instance once and refer back to it
    ''' by id. An object reached twice in one graph therefore deserializes as one shared instance,
    ''' not as two copies. Only members marked DataMember take part in the data-contract form.
    ''' </summary>
    <Serializable()>
    <DataContract(IsReference:=True)>
    Public Class vwPupilLesson
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
    
        #Region "Primitive Properties"
    
        ''' <summary>
        ''' EntityKey returns this property's backing field, so reassigning PupilID also changes the
        ''' key this object reports through the interface. It is not one of the names returned by
        ''' GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PupilID As System.Guid
            Get
                ' Getters read the field directly and never touch the tracker, so reading a
                ' property neither creates a ChangeTracker nor alters its state.
                Return _pupilID
            End Get
            Set(ByVal value As System.Guid)
                ' Object.Equals boxes both Guid values and compares them by value. Assigning the
                ' value already held therefore skips tracking and the event. Without this guard, a
                ' no-op assignment would still move an Unchanged entity to Modified.
                If Not Object.Equals(_pupilID, value) Then
                    ' This call must come before the assignment, because the tracker has to
                    ' receive the value being replaced. Swapping it with the next line would
                    ' record the new value as the original. Reading ChangeTracker here also
                    ' creates the tracker on the first change if none exists yet.
                    ChangeTracker.RecordOriginalValue("PupilID", _pupilID)
                    _pupilID = value
                    ' This runs after the field is stored, so PropertyChanged handlers that read
                    ' PupilID back see the new value. It is also the step that moves the tracker
                    ' state to Modified.
                    OnPropertyChanged("PupilID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The field holds the Guid default until it is assigned. EntityKey reads this field rather
        ''' than the property.
        ''' </summary>
        Private _pupilID As System.Guid

        ''' <summary>
        ''' For strings, Object.Equals ends in String.Equals, which is ordinal and case-sensitive.
        ''' Changing only the letter case, for example "hall" to "Hall", counts as a change: "hall"
        ''' is recorded as the original and PropertyChanged is raised. This property is not in
        ''' GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property VenueName As String
            Get
                Return _venueName
            End Get
            Set(ByVal value As String)
                ' Object.Equals returns True for two Nothing references and False when exactly one
                ' side is Nothing. Clearing a value to Nothing is therefore tracked like any other
                ' edit, and clearing it a second time does nothing.
                If Not Object.Equals(_venueName, value) Then
                    ChangeTracker.RecordOriginalValue("VenueName", _venueName)
                    _venueName = value
                    OnPropertyChanged("VenueName")
                End If
            End Set
        End Property
        Private _venueName As String

        ''' <summary>
        ''' An empty Nullable boxes to Nothing, so two empty values compare as equal. Going from
        ''' empty to a Guid is a real change, and the empty value is recorded as the original. The
        ''' property is listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property VenueContactID As Nullable(Of System.Guid)
            Get
                Return _venueContactID
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                ' Both sides are boxed Nullables. When neither has a value, the comparison is
                ' Nothing against Nothing and returns True, so repeatedly clearing VenueContactID
                ' raises no event and records nothing.
                If Not Object.Equals(_venueContactID, value) Then
                    ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                    _venueContactID = value
                    OnPropertyChanged("VenueContactID")
                End If
            End Set
        End Property
        Private _venueContactID As Nullable(Of System.Guid)

        ''' <summary>
        ''' The Integer values are boxed and compared by value. On a fresh instance the field is 0,
        ''' so assigning 0 records nothing and leaves the state alone, while assigning 1 records 0
        ''' as the original and marks the entity Modified. Not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property VenueContactCategory As Integer
            Get
                Return _venueContactCategory
            End Get
            Set(ByVal value As Integer)
                If Not Object.Equals(_venueContactCategory, value) Then
                    ChangeTracker.RecordOriginalValue("VenueContactCategory", _venueContactCategory)
                    _venueContactCategory = value
                    OnPropertyChanged("VenueContactCategory")
                End If
            End Set
        End Property
        Private _venueContactCategory As Integer

        ''' <summary>
        ''' Uses the same ordinal string comparison as VenueName. Unlike VenueName, this property
        ''' and VenueDepartment are both listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property VenueArea As String
            Get
                Return _venueArea
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_venueArea, value) Then
                    ChangeTracker.RecordOriginalValue("VenueArea", _venueArea)
                    _venueArea = value
                    OnPropertyChanged("VenueArea")
                End If
            End Set
        End Property
        Private _venueArea As String

        ''' <summary>
        ''' Trailing or leading spaces make two strings unequal under the ordinal comparison. An
        ''' edit that only adds padding is therefore recorded and marks the entity Modified.
        ''' </summary>
        <DataMember()>
        Public Property VenueDepartment As String
            Get
                Return _venueDepartment
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_venueDepartment, value) Then
                    ChangeTracker.RecordOriginalValue("VenueDepartment", _venueDepartment)
                    _venueDepartment = value
                    OnPropertyChanged("VenueDepartment")
                End If
            End Set
        End Property
        Private _venueDepartment As String

        ''' <summary>
        ''' This is a non-nullable Guid, so it can never hold Nothing. It keeps the Guid default
        ''' until assigned and is absent from GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property ActivityPlan As System.Guid
            Get
                Return _activityPlan
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_activityPlan, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                    _activityPlan = value
                    OnPropertyChanged("ActivityPlan")
                End If
            End Set
        End Property
        Private _activityPlan As System.Guid

        ''' <summary>
        ''' This string is left out of GetDataboundProperties, as are ActivityDsc, ActivityGroupDsc,
        ''' ActivityClassificationDsc, ActivityType and ActivityTypeDsc that follow.
        ''' </summary>
        <DataMember()>
        Public Property ActivityPlanDsc As String
            Get
                Return _activityPlanDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityPlanDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityPlanDsc", _activityPlanDsc)
                    _activityPlanDsc = value
                    OnPropertyChanged("ActivityPlanDsc")
                End If
            End Set
        End Property
        Private _activityPlanDsc As String

        ''' <summary>
        ''' Guids compare by their value, so assigning a separately parsed Guid with the same value
        ''' as the field counts as no change and triggers nothing.
        ''' </summary>
        <DataMember()>
        Public Property Activity As System.Guid
            Get
                Return _activity
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_activity, value) Then
                    ChangeTracker.RecordOriginalValue("Activity", _activity)
                    _activity = value
                    OnPropertyChanged("Activity")
                End If
            End Set
        End Property
        Private _activity As System.Guid

        ''' <summary>
        ''' Each setter repeats its property name as a string literal, once for RecordOriginalValue
        ''' and once for OnPropertyChanged. Renaming the property without editing both literals
        ''' would store the original value and announce the event under the old name.
        ''' </summary>
        <DataMember()>
        Public Property ActivityDsc As String
            Get
                Return _activityDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityDsc", _activityDsc)
                    _activityDsc = value
                    OnPropertyChanged("ActivityDsc")
                End If
            End Set
        End Property
        Private _activityDsc As String

        ''' <summary>
        ''' Example: a change from "a" to "A" gives "a" to the tracker under the name
        ''' ActivityGroupDsc, then raises PropertyChanged with that same name.
        ''' </summary>
        <DataMember()>
        Public Property ActivityGroupDsc As String
            Get
                Return _activityGroupDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityGroupDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityGroupDsc", _activityGroupDsc)
                    _activityGroupDsc = value
                    OnPropertyChanged("ActivityGroupDsc")
                End If
            End Set
        End Property
        Private _activityGroupDsc As String

        ''' <summary>
        ''' String fields start as Nothing. The first assignment of any non-Nothing value, even a
        ''' zero-length one, therefore records Nothing as the original.
        ''' </summary>
        <DataMember()>
        Public Property ActivityClassificationDsc As String
            Get
                Return _activityClassificationDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityClassificationDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityClassificationDsc", _activityClassificationDsc)
                    _activityClassificationDsc = value
                    OnPropertyChanged("ActivityClassificationDsc")
                End If
            End Set
        End Property
        Private _activityClassificationDsc As String

        ''' <summary>
        ''' PropertyChanged carries only the name ActivityType, not the old or new value. A listener
        ''' that needs the previous value has to get it from the tracker, which received it in the
        ''' line above the assignment.
        ''' </summary>
        <DataMember()>
        Public Property ActivityType As String
            Get
                Return _activityType
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityType, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityType", _activityType)
                    _activityType = value
                    OnPropertyChanged("ActivityType")
                End If
            End Set
        End Property
        Private _activityType As String

        ''' <summary>
        ''' No setter in this class validates its input or checks it against another field. Any
        ''' string, including Nothing, is accepted and tracked.
        ''' </summary>
        <DataMember()>
        Public Property ActivityTypeDsc As String
            Get
                Return _activityTypeDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityTypeDsc", _activityTypeDsc)
                    _activityTypeDsc = value
                    OnPropertyChanged("ActivityTypeDsc")
                End If
            End Set
        End Property
        Private _activityTypeDsc As String

        ''' <summary>
        ''' This Nullable Guid is listed in GetDataboundProperties. Assigning Nothing or a new empty
        ''' Nullable(Of Guid) to a field that is already empty compares equal and does nothing.
        ''' </summary>
        <DataMember()>
        Public Property CourseId As Nullable(Of System.Guid)
            Get
                Return _courseId
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_courseId, value) Then
                    ChangeTracker.RecordOriginalValue("CourseId", _courseId)
                    _courseId = value
                    OnPropertyChanged("CourseId")
                End If
            End Set
        End Property
        Private _courseId As Nullable(Of System.Guid)

        ''' <summary>
        ''' This string and CourseShortDsc are both in GetDataboundProperties. Each property is
        ''' tracked on its own, so editing one does not touch the other's recorded original.
        ''' </summary>
        <DataMember()>
        Public Property CourseDsc As String
            Get
                Return _courseDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_courseDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CourseDsc", _courseDsc)
                    _courseDsc = value
                    OnPropertyChanged("CourseDsc")
                End If
            End Set
        End Property
        Private _courseDsc As String

        ''' <summary>
        ''' Uses the ordinal, case-sensitive comparison. It is listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property CourseShortDsc As String
            Get
                Return _courseShortDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_courseShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CourseShortDsc", _courseShortDsc)
                    _courseShortDsc = value
                    OnPropertyChanged("CourseShortDsc")
                End If
            End Set
        End Property
        Private _courseShortDsc As String

        ''' <summary>
        ''' This Nullable Guid is listed in GetDataboundProperties. Going from a value back to empty
        ''' is a tracked change, and the previous Guid is recorded.
        ''' </summary>
        <DataMember()>
        Public Property CourseModuleId As Nullable(Of System.Guid)
            Get
                Return _courseModuleId
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_courseModuleId, value) Then
                    ChangeTracker.RecordOriginalValue("CourseModuleId", _courseModuleId)
                    _courseModuleId = value
                    OnPropertyChanged("CourseModuleId")
                End If
            End Set
        End Property
        Private _courseModuleId As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string listed in GetDataboundProperties, as is ModuleShortDsc next.
        ''' </summary>
        <DataMember()>
        Public Property ModuleDsc As String
            Get
                Return _moduleDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_moduleDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ModuleDsc", _moduleDsc)
                    _moduleDsc = value
                    OnPropertyChanged("ModuleDsc")
                End If
            End Set
        End Property
        Private _moduleDsc As String

        ''' <summary>
        ''' Same string rules apply: Nothing against Nothing is unchanged, and a case-only
        ''' difference is a change.
        ''' </summary>
        <DataMember()>
        Public Property ModuleShortDsc As String
            Get
                Return _moduleShortDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_moduleShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ModuleShortDsc", _moduleShortDsc)
                    _moduleShortDsc = value
                    OnPropertyChanged("ModuleShortDsc")
                End If
            End Set
        End Property
        Private _moduleShortDsc As String

        ''' <summary>
        ''' A Byte holds 0 to 255. A caller that converts 256 into it gets an OverflowException at
        ''' the conversion, before this setter runs, so the tracker never sees an out-of-range
        ''' value. Not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PrevYearsInTutiion As Byte
            Get
                Return _prevYearsInTutiion
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_prevYearsInTutiion, value) Then
                    ChangeTracker.RecordOriginalValue("PrevYearsInTutiion", _prevYearsInTutiion)
                    _prevYearsInTutiion = value
                    OnPropertyChanged("PrevYearsInTutiion")
                End If
            End Set
        End Property
        Private _prevYearsInTutiion As Byte

        ''' <summary>
        ''' A non-nullable Guid that is not in GetDataboundProperties. Its value is compared by
        ''' value like the other Guid properties.
        ''' </summary>
        <DataMember()>
        Public Property PupilTuitionID As System.Guid
            Get
                Return _pupilTuitionID
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_pupilTuitionID, value) Then
                    ChangeTracker.RecordOriginalValue("PupilTuitionID", _pupilTuitionID)
                    _pupilTuitionID = value
                    OnPropertyChanged("PupilTuitionID")
                End If
            End Set
        End Property
        Private _pupilTuitionID As System.Guid

        ''' <summary>
        ''' DateTime equality compares ticks only and ignores Kind. Replacing a Local value with a
        ''' Utc value that has the same ticks is therefore treated as unchanged, and nothing is
        ''' recorded. Not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property TuitionStartDate As System.DateTime
            Get
                Return _tuitionStartDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Object.Equals(_tuitionStartDate, value) Then
                    ChangeTracker.RecordOriginalValue("TuitionStartDate", _tuitionStartDate)
                    _tuitionStartDate = value
                    OnPropertyChanged("TuitionStartDate")
                End If
            End Set
        End Property
        Private _tuitionStartDate As System.DateTime

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Two empty values compare equal,
        ''' and two set values are compared by ticks, as for TuitionStartDate.
        ''' </summary>
        <DataMember()>
        Public Property TuitionFinishDate As Nullable(Of System.DateTime)
            Get
                Return _tuitionFinishDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_tuitionFinishDate, value) Then
                    ChangeTracker.RecordOriginalValue("TuitionFinishDate", _tuitionFinishDate)
                    _tuitionFinishDate = value
                    OnPropertyChanged("TuitionFinishDate")
                End If
            End Set
        End Property
        Private _tuitionFinishDate As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A non-nullable Guid that is not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PupilTuitionDetail As System.Guid
            Get
                Return _pupilTuitionDetail
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_pupilTuitionDetail, value) Then
                    ChangeTracker.RecordOriginalValue("PupilTuitionDetail", _pupilTuitionDetail)
                    _pupilTuitionDetail = value
                    OnPropertyChanged("PupilTuitionDetail")
                End If
            End Set
        End Property
        Private _pupilTuitionDetail As System.Guid

        ''' <summary>
        ''' A non-nullable DateTime. It holds DateTime.MinValue until assigned, so assigning
        ''' MinValue to a fresh instance records nothing.
        ''' </summary>
        <DataMember()>
        Public Property TuitionDetailStartDate As System.DateTime
            Get
                Return _tuitionDetailStartDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Object.Equals(_tuitionDetailStartDate, value) Then
                    ChangeTracker.RecordOriginalValue("TuitionDetailStartDate", _tuitionDetailStartDate)
                    _tuitionDetailStartDate = value
                    OnPropertyChanged("TuitionDetailStartDate")
                End If
            End Set
        End Property
        Private _tuitionDetailStartDate As System.DateTime

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. No check ties it to
        ''' TuitionDetailStartDate; either one can be set to any value.
        ''' </summary>
        <DataMember()>
        Public Property TuitionDetailEndDate As Nullable(Of System.DateTime)
            Get
                Return _tuitionDetailEndDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_tuitionDetailEndDate, value) Then
                    ChangeTracker.RecordOriginalValue("TuitionDetailEndDate", _tuitionDetailEndDate)
                    _tuitionDetailEndDate = value
                    OnPropertyChanged("TuitionDetailEndDate")
                End If
            End Set
        End Property
        Private _tuitionDetailEndDate As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties, as is TransferredTo next. Each is
        ''' tracked separately.
        ''' </summary>
        <DataMember()>
        Public Property TransferredFrom As Nullable(Of System.Guid)
            Get
                Return _transferredFrom
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_transferredFrom, value) Then
                    ChangeTracker.RecordOriginalValue("TransferredFrom", _transferredFrom)
                    _transferredFrom = value
                    OnPropertyChanged("TransferredFrom")
                End If
            End Set
        End Property
        Private _transferredFrom As Nullable(Of System.Guid)

        ''' <summary>
        ''' Going from empty to a Guid records the empty value as the original. Going from one Guid
        ''' to another records the first Guid.
        ''' </summary>
        <DataMember()>
        Public Property TransferredTo As Nullable(Of System.Guid)
            Get
                Return _transferredTo
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_transferredTo, value) Then
                    ChangeTracker.RecordOriginalValue("TransferredTo", _transferredTo)
                    _transferredTo = value
                    OnPropertyChanged("TransferredTo")
                End If
            End Set
        End Property
        Private _transferredTo As Nullable(Of System.Guid)

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Values are compared by ticks, and
        ''' Kind is ignored.
        ''' </summary>
        <DataMember()>
        Public Property TransferredOutDate As Nullable(Of System.DateTime)
            Get
                Return _transferredOutDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_transferredOutDate, value) Then
                    ChangeTracker.RecordOriginalValue("TransferredOutDate", _transferredOutDate)
                    _transferredOutDate = value
                    OnPropertyChanged("TransferredOutDate")
                End If
            End Set
        End Property
        Private _transferredOutDate As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A string that is not in GetDataboundProperties. It follows the same Nothing and case
        ''' rules as the other strings.
        ''' </summary>
        <DataMember()>
        Public Property LeaveReason As String
            Get
                Return _leaveReason
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_leaveReason, value) Then
                    ChangeTracker.RecordOriginalValue("LeaveReason", _leaveReason)
                    _leaveReason = value
                    OnPropertyChanged("LeaveReason")
                End If
            End Set
        End Property
        Private _leaveReason As String

        ''' <summary>
        ''' A Nullable Guid. It and every other property from here through CoachRouteReturnTime are
        ''' listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property CoachRoute As Nullable(Of System.Guid)
            Get
                Return _coachRoute
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_coachRoute, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRoute", _coachRoute)
                    _coachRoute = value
                    OnPropertyChanged("CoachRoute")
                End If
            End Set
        End Property
        Private _coachRoute As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string listed in GetDataboundProperties and compared ordinally.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteDsc As String
            Get
                Return _coachRouteDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_coachRouteDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteDsc", _coachRouteDsc)
                    _coachRouteDsc = value
                    OnPropertyChanged("CoachRouteDsc")
                End If
            End Set
        End Property
        Private _coachRouteDsc As String

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties. Clearing an already empty value raises
        ''' no event.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteStop As Nullable(Of System.Guid)
            Get
                Return _coachRouteStop
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_coachRouteStop, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStop", _coachRouteStop)
                    _coachRouteStop = value
                    OnPropertyChanged("CoachRouteStop")
                End If
            End Set
        End Property
        Private _coachRouteStop As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteStopDsc As String
            Get
                Return _coachRouteStopDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_coachRouteStopDsc, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStopDsc", _coachRouteStopDsc)
                    _coachRouteStopDsc = value
                    OnPropertyChanged("CoachRouteStopDsc")
                End If
            End Set
        End Property
        Private _coachRouteStopDsc As String

        ''' <summary>
        ''' This is a Nullable Integer. A value of 3 boxes as an Integer, so 3 against 3 is no
        ''' change. Nothing against 0 is a change, because an empty Nullable boxes to Nothing and
        ''' not to 0.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteStopNo As Nullable(Of Integer)
            Get
                Return _coachRouteStopNo
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If Not Object.Equals(_coachRouteStopNo, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteStopNo", _coachRouteStopNo)
                    _coachRouteStopNo = value
                    OnPropertyChanged("CoachRouteStopNo")
                End If
            End Set
        End Property
        Private _coachRouteStopNo As Nullable(Of Integer)

        ''' <summary>
        ''' A Nullable DateTime. Because comparison is by ticks, a new value that differs only in
        ''' Kind is neither recorded nor announced.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteDepartTime As Nullable(Of System.DateTime)
            Get
                Return _coachRouteDepartTime
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_coachRouteDepartTime, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteDepartTime", _coachRouteDepartTime)
                    _coachRouteDepartTime = value
                    OnPropertyChanged("CoachRouteDepartTime")
                End If
            End Set
        End Property
        Private _coachRouteDepartTime As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Nothing checks its order against
        ''' CoachRouteDepartTime.
        ''' </summary>
        <DataMember()>
        Public Property CoachRouteReturnTime As Nullable(Of System.DateTime)
            Get
                Return _coachRouteReturnTime
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_coachRouteReturnTime, value) Then
                    ChangeTracker.RecordOriginalValue("CoachRouteReturnTime", _coachRouteReturnTime)
                    _coachRouteReturnTime = value
                    OnPropertyChanged("CoachRouteReturnTime")
                End If
            End Set
        End Property
        Private _coachRouteReturnTime As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property BillingType As Nullable(Of System.Guid)
            Get
                Return _billingType
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_billingType, value) Then
                    ChangeTracker.RecordOriginalValue("BillingType", _billingType)
                    _billingType = value
                    OnPropertyChanged("BillingType")
                End If
            End Set
        End Property
        Private _billingType As Nullable(Of System.Guid)

        ''' <summary>
        ''' This non-nullable Guid is not in GetDataboundProperties. The same holds for
        ''' PupilProvision, Provision and ProvisionPeriod that follow.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionType As System.Guid
            Get
                Return _provisionType
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_provisionType, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                    _provisionType = value
                    OnPropertyChanged("ProvisionType")
                End If
            End Set
        End Property
        Private _provisionType As System.Guid

        ''' <summary>
        ''' Its value is compared by value. Reassigning the same Guid leaves the tracker state
        ''' unchanged.
        ''' </summary>
        <DataMember()>
        Public Property PupilProvision As System.Guid
            Get
                Return _pupilProvision
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_pupilProvision, value) Then
                    ChangeTracker.RecordOriginalValue("PupilProvision", _pupilProvision)
                    _pupilProvision = value
                    OnPropertyChanged("PupilProvision")
                End If
            End Set
        End Property
        Private _pupilProvision As System.Guid

        ''' <summary>
        ''' A non-nullable Guid. It never holds Nothing and starts at the Guid default.
        ''' </summary>
        <DataMember()>
        Public Property Provision As System.Guid
            Get
                Return _provision
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_provision, value) Then
                    ChangeTracker.RecordOriginalValue("Provision", _provision)
                    _provision = value
                    OnPropertyChanged("Provision")
                End If
            End Set
        End Property
        Private _provision As System.Guid

        ''' <summary>
        ''' A non-nullable Guid that is not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionPeriod As System.Guid
            Get
                Return _provisionPeriod
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_provisionPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionPeriod", _provisionPeriod)
                    _provisionPeriod = value
                    OnPropertyChanged("ProvisionPeriod")
                End If
            End Set
        End Property
        Private _provisionPeriod As System.Guid

        ''' <summary>
        ''' A string that is not in GetDataboundProperties. It is compared ordinally.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionPeriodDsc As String
            Get
                Return _provisionPeriodDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_provisionPeriodDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionPeriodDsc", _provisionPeriodDsc)
                    _provisionPeriodDsc = value
                    OnPropertyChanged("ProvisionPeriodDsc")
                End If
            End Set
        End Property
        Private _provisionPeriodDsc As String

        ''' <summary>
        ''' A Short holds -32768 to 32767. Both values are boxed as Short and compared by value. Not
        ''' in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionPeriodYear As Short
            Get
                Return _provisionPeriodYear
            End Get
            Set(ByVal value As Short)
                If Not Object.Equals(_provisionPeriodYear, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionPeriodYear", _provisionPeriodYear)
                    _provisionPeriodYear = value
                    OnPropertyChanged("ProvisionPeriodYear")
                End If
            End Set
        End Property
        Private _provisionPeriodYear As Short

        ''' <summary>
        ''' This Byte is not in GetDataboundProperties. BillingPeriodNo, by contrast, is a
        ''' Nullable(Of Integer) and is listed.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionPeriodNo As Byte
            Get
                Return _provisionPeriodNo
            End Get
            Set(ByVal value As Byte)
                If Not Object.Equals(_provisionPeriodNo, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionPeriodNo", _provisionPeriodNo)
                    _provisionPeriodNo = value
                    OnPropertyChanged("ProvisionPeriodNo")
                End If
            End Set
        End Property
        Private _provisionPeriodNo As Byte

        ''' <summary>
        ''' A non-nullable DateTime that is not in GetDataboundProperties. The class does not
        ''' require ProvisionEndDate to fall after this date.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionStartDate As System.DateTime
            Get
                Return _provisionStartDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Object.Equals(_provisionStartDate, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionStartDate", _provisionStartDate)
                    _provisionStartDate = value
                    OnPropertyChanged("ProvisionStartDate")
                End If
            End Set
        End Property
        Private _provisionStartDate As System.DateTime

        ''' <summary>
        ''' Tracked independently of ProvisionStartDate. An end date earlier than the start date is
        ''' stored and marked Modified like any other value.
        ''' </summary>
        <DataMember()>
        Public Property ProvisionEndDate As System.DateTime
            Get
                Return _provisionEndDate
            End Get
            Set(ByVal value As System.DateTime)
                If Not Object.Equals(_provisionEndDate, value) Then
                    ChangeTracker.RecordOriginalValue("ProvisionEndDate", _provisionEndDate)
                    _provisionEndDate = value
                    OnPropertyChanged("ProvisionEndDate")
                End If
            End Set
        End Property
        Private _provisionEndDate As System.DateTime

        ''' <summary>
        ''' A string listed in GetDataboundProperties and compared ordinally.
        ''' </summary>
        <DataMember()>
        Public Property Teachers As String
            Get
                Return _teachers
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_teachers, value) Then
                    ChangeTracker.RecordOriginalValue("Teachers", _teachers)
                    _teachers = value
                    OnPropertyChanged("Teachers")
                End If
            End Set
        End Property
        Private _teachers As String

        ''' <summary>
        ''' This string is not in GetDataboundProperties, while LessonTypeDsc next is listed.
        ''' </summary>
        <DataMember()>
        Public Property LessonType As String
            Get
                Return _lessonType
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_lessonType, value) Then
                    ChangeTracker.RecordOriginalValue("LessonType", _lessonType)
                    _lessonType = value
                    OnPropertyChanged("LessonType")
                End If
            End Set
        End Property
        Private _lessonType As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property LessonTypeDsc As String
            Get
                Return _lessonTypeDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_lessonTypeDsc, value) Then
                    ChangeTracker.RecordOriginalValue("LessonTypeDsc", _lessonTypeDsc)
                    _lessonTypeDsc = value
                    OnPropertyChanged("LessonTypeDsc")
                End If
            End Set
        End Property
        Private _lessonTypeDsc As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties. It has no link to FirstLessonDay; each
        ''' property is set and tracked on its own.
        ''' </summary>
        <DataMember()>
        Public Property FirstLessonDayDsc As String
            Get
                Return _firstLessonDayDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_firstLessonDayDsc, value) Then
                    ChangeTracker.RecordOriginalValue("FirstLessonDayDsc", _firstLessonDayDsc)
                    _firstLessonDayDsc = value
                    OnPropertyChanged("FirstLessonDayDsc")
                End If
            End Set
        End Property
        Private _firstLessonDayDsc As String

        ''' <summary>
        ''' A Nullable Byte listed in GetDataboundProperties. An empty value compares as Nothing, so
        ''' going from empty to 0 is a change.
        ''' </summary>
        <DataMember()>
        Public Property FirstLessonDay As Nullable(Of Byte)
            Get
                Return _firstLessonDay
            End Get
            Set(ByVal value As Nullable(Of Byte))
                If Not Object.Equals(_firstLessonDay, value) Then
                    ChangeTracker.RecordOriginalValue("FirstLessonDay", _firstLessonDay)
                    _firstLessonDay = value
                    OnPropertyChanged("FirstLessonDay")
                End If
            End Set
        End Property
        Private _firstLessonDay As Nullable(Of Byte)

        ''' <summary>
        ''' This is a string, not a time type. Any text is accepted and compared ordinally, so
        ''' "9:00" to "09:00" counts as a change and is recorded. Not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PupilStartTime As String
            Get
                Return _pupilStartTime
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_pupilStartTime, value) Then
                    ChangeTracker.RecordOriginalValue("PupilStartTime", _pupilStartTime)
                    _pupilStartTime = value
                    OnPropertyChanged("PupilStartTime")
                End If
            End Set
        End Property
        Private _pupilStartTime As String

        ''' <summary>
        ''' A string that is not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property TeachingGroup As String
            Get
                Return _teachingGroup
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_teachingGroup, value) Then
                    ChangeTracker.RecordOriginalValue("TeachingGroup", _teachingGroup)
                    _teachingGroup = value
                    OnPropertyChanged("TeachingGroup")
                End If
            End Set
        End Property
        Private _teachingGroup As String

        ''' <summary>
        ''' A Short that is not in GetDataboundProperties. It starts at 0, so assigning 0 to a fresh
        ''' instance records nothing.
        ''' </summary>
        <DataMember()>
        Public Property PupilOffset As Short
            Get
                Return _pupilOffset
            End Get
            Set(ByVal value As Short)
                If Not Object.Equals(_pupilOffset, value) Then
                    ChangeTracker.RecordOriginalValue("PupilOffset", _pupilOffset)
                    _pupilOffset = value
                    OnPropertyChanged("PupilOffset")
                End If
            End Set
        End Property
        Private _pupilOffset As Short

        ''' <summary>
        ''' A Short that is not in GetDataboundProperties. Negative values are accepted, because
        ''' nothing checks the range.
        ''' </summary>
        <DataMember()>
        Public Property PupilDuration As Short
            Get
                Return _pupilDuration
            End Get
            Set(ByVal value As Short)
                If Not Object.Equals(_pupilDuration, value) Then
                    ChangeTracker.RecordOriginalValue("PupilDuration", _pupilDuration)
                    _pupilDuration = value
                    OnPropertyChanged("PupilDuration")
                End If
            End Set
        End Property
        Private _pupilDuration As Short

        ''' <summary>
        ''' A string that is not in GetDataboundProperties. Subject, the Guid that follows, is not
        ''' listed either.
        ''' </summary>
        <DataMember()>
        Public Property SubjectDsc As String
            Get
                Return _subjectDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_subjectDsc, value) Then
                    ChangeTracker.RecordOriginalValue("SubjectDsc", _subjectDsc)
                    _subjectDsc = value
                    OnPropertyChanged("SubjectDsc")
                End If
            End Set
        End Property
        Private _subjectDsc As String

        ''' <summary>
        ''' A non-nullable Guid, compared by value.
        ''' </summary>
        <DataMember()>
        Public Property Subject As System.Guid
            Get
                Return _subject
            End Get
            Set(ByVal value As System.Guid)
                If Not Object.Equals(_subject, value) Then
                    ChangeTracker.RecordOriginalValue("Subject", _subject)
                    _subject = value
                    OnPropertyChanged("Subject")
                End If
            End Set
        End Property
        Private _subject As System.Guid

        ''' <summary>
        ''' A string listed in GetDataboundProperties, as is SubsidyDsc next.
        ''' </summary>
        <DataMember()>
        Public Property RemissionDsc As String
            Get
                Return _remissionDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_remissionDsc, value) Then
                    ChangeTracker.RecordOriginalValue("RemissionDsc", _remissionDsc)
                    _remissionDsc = value
                    OnPropertyChanged("RemissionDsc")
                End If
            End Set
        End Property
        Private _remissionDsc As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties and compared ordinally.
        ''' </summary>
        <DataMember()>
        Public Property SubsidyDsc As String
            Get
                Return _subsidyDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_subsidyDsc, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyDsc", _subsidyDsc)
                    _subsidyDsc = value
                    OnPropertyChanged("SubsidyDsc")
                End If
            End Set
        End Property
        Private _subsidyDsc As String

        ''' <summary>
        ''' A string that is not in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property CourseStartGrade As String
            Get
                Return _courseStartGrade
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_courseStartGrade, value) Then
                    ChangeTracker.RecordOriginalValue("CourseStartGrade", _courseStartGrade)
                    _courseStartGrade = value
                    OnPropertyChanged("CourseStartGrade")
                End If
            End Set
        End Property
        Private _courseStartGrade As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property AssessmentCode As String
            Get
                Return _assessmentCode
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_assessmentCode, value) Then
                    ChangeTracker.RecordOriginalValue("AssessmentCode", _assessmentCode)
                    _assessmentCode = value
                    OnPropertyChanged("AssessmentCode")
                End If
            End Set
        End Property
        Private _assessmentCode As String

        ''' <summary>
        ''' A Nullable Short listed in GetDataboundProperties. For example, going from empty to 5
        ''' records the empty value as the original, and then 5 to 5 does nothing.
        ''' </summary>
        <DataMember()>
        Public Property AssessmentValue As Nullable(Of Short)
            Get
                Return _assessmentValue
            End Get
            Set(ByVal value As Nullable(Of Short))
                If Not Object.Equals(_assessmentValue, value) Then
                    ChangeTracker.RecordOriginalValue("AssessmentValue", _assessmentValue)
                    _assessmentValue = value
                    OnPropertyChanged("AssessmentValue")
                End If
            End Set
        End Property
        Private _assessmentValue As Nullable(Of Short)

        ''' <summary>
        ''' A Nullable Short listed in GetDataboundProperties. It follows the same empty and value
        ''' rules as AssessmentValue.
        ''' </summary>
        <DataMember()>
        Public Property NQEQUIV As Nullable(Of Short)
            Get
                Return _nQEQUIV
            End Get
            Set(ByVal value As Nullable(Of Short))
                If Not Object.Equals(_nQEQUIV, value) Then
                    ChangeTracker.RecordOriginalValue("NQEQUIV", _nQEQUIV)
                    _nQEQUIV = value
                    OnPropertyChanged("NQEQUIV")
                End If
            End Set
        End Property
        Private _nQEQUIV As Nullable(Of Short)

        ''' <summary>
        ''' A string that is not in GetDataboundProperties. Strings have no length limit here, so
        ''' any length is stored and tracked.
        ''' </summary>
        <DataMember()>
        Public Property TuitionNotes As String
            Get
                Return _tuitionNotes
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_tuitionNotes, value) Then
                    ChangeTracker.RecordOriginalValue("TuitionNotes", _tuitionNotes)
                    _tuitionNotes = value
                    OnPropertyChanged("TuitionNotes")
                End If
            End Set
        End Property
        Private _tuitionNotes As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties, as is ActivityRateShortDsc next.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRateDsc As String
            Get
                Return _activityRateDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityRateDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                    _activityRateDsc = value
                    OnPropertyChanged("ActivityRateDsc")
                End If
            End Set
        End Property
        Private _activityRateDsc As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property ActivityRateShortDsc As String
            Get
                Return _activityRateShortDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_activityRateShortDsc, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityRateShortDsc", _activityRateShortDsc)
                    _activityRateShortDsc = value
                    OnPropertyChanged("ActivityRateShortDsc")
                End If
            End Set
        End Property
        Private _activityRateShortDsc As String

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties. It is tracked independently of the
        ''' debtor string properties that follow.
        ''' </summary>
        <DataMember()>
        Public Property Debtor As Nullable(Of System.Guid)
            Get
                Return _debtor
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_debtor, value) Then
                    ChangeTracker.RecordOriginalValue("Debtor", _debtor)
                    _debtor = value
                    OnPropertyChanged("Debtor")
                End If
            End Set
        End Property
        Private _debtor As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string listed in GetDataboundProperties. Every debtor property from here through
        ''' DebtorEmail is also listed.
        ''' </summary>
        <DataMember()>
        Public Property AccountNo As String
            Get
                Return _accountNo
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_accountNo, value) Then
                    ChangeTracker.RecordOriginalValue("AccountNo", _accountNo)
                    _accountNo = value
                    OnPropertyChanged("AccountNo")
                End If
            End Set
        End Property
        Private _accountNo As String

        ''' <summary>
        ''' Compared ordinally, so a case-only edit is tracked.
        ''' </summary>
        <DataMember()>
        Public Property DebtorName As String
            Get
                Return _debtorName
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorName, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorName", _debtorName)
                    _debtorName = value
                    OnPropertyChanged("DebtorName")
                End If
            End Set
        End Property
        Private _debtorName As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property DebtorAddressLine1 As String
            Get
                Return _debtorAddressLine1
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorAddressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine1", _debtorAddressLine1)
                    _debtorAddressLine1 = value
                    OnPropertyChanged("DebtorAddressLine1")
                End If
            End Set
        End Property
        Private _debtorAddressLine1 As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties. Clearing it to Nothing is a tracked change.
        ''' </summary>
        <DataMember()>
        Public Property DebtorAddressLine2 As String
            Get
                Return _debtorAddressLine2
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorAddressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorAddressLine2", _debtorAddressLine2)
                    _debtorAddressLine2 = value
                    OnPropertyChanged("DebtorAddressLine2")
                End If
            End Set
        End Property
        Private _debtorAddressLine2 As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property DebtorTown As String
            Get
                Return _debtorTown
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorTown, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorTown", _debtorTown)
                    _debtorTown = value
                    OnPropertyChanged("DebtorTown")
                End If
            End Set
        End Property
        Private _debtorTown As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property DebtorCounty As String
            Get
                Return _debtorCounty
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorCounty, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorCounty", _debtorCounty)
                    _debtorCounty = value
                    OnPropertyChanged("DebtorCounty")
                End If
            End Set
        End Property
        Private _debtorCounty As String

        ''' <summary>
        ''' Stored as entered, with no normalisation. A difference only in spacing or case is
        ''' therefore a recorded change.
        ''' </summary>
        <DataMember()>
        Public Property DebtorPostCode As String
            Get
                Return _debtorPostCode
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorPostCode, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorPostCode", _debtorPostCode)
                    _debtorPostCode = value
                    OnPropertyChanged("DebtorPostCode")
                End If
            End Set
        End Property
        Private _debtorPostCode As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties. Nothing checks its format.
        ''' </summary>
        <DataMember()>
        Public Property DebtorLandLine1 As String
            Get
                Return _debtorLandLine1
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorLandLine1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorLandLine1", _debtorLandLine1)
                    _debtorLandLine1 = value
                    OnPropertyChanged("DebtorLandLine1")
                End If
            End Set
        End Property
        Private _debtorLandLine1 As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties. Nothing checks its format.
        ''' </summary>
        <DataMember()>
        Public Property DebtorMobile1 As String
            Get
                Return _debtorMobile1
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorMobile1, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorMobile1", _debtorMobile1)
                    _debtorMobile1 = value
                    OnPropertyChanged("DebtorMobile1")
                End If
            End Set
        End Property
        Private _debtorMobile1 As String

        ''' <summary>
        ''' A string listed in GetDataboundProperties. Nothing checks its format; any text is
        ''' stored.
        ''' </summary>
        <DataMember()>
        Public Property DebtorEmail As String
            Get
                Return _debtorEmail
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_debtorEmail, value) Then
                    ChangeTracker.RecordOriginalValue("DebtorEmail", _debtorEmail)
                    _debtorEmail = value
                    OnPropertyChanged("DebtorEmail")
                End If
            End Set
        End Property
        Private _debtorEmail As String

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property InvoiceTransID As Nullable(Of System.Guid)
            Get
                Return _invoiceTransID
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_invoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransID", _invoiceTransID)
                    _invoiceTransID = value
                    OnPropertyChanged("InvoiceTransID")
                End If
            End Set
        End Property
        Private _invoiceTransID As Nullable(Of System.Guid)

        ''' <summary>
        ''' A Nullable Integer listed in GetDataboundProperties. Nothing against 0 is a change,
        ''' while 0 against 0 is not.
        ''' </summary>
        <DataMember()>
        Public Property InvoiceTransNo As Nullable(Of Integer)
            Get
                Return _invoiceTransNo
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If Not Object.Equals(_invoiceTransNo, value) Then
                    ChangeTracker.RecordOriginalValue("InvoiceTransNo", _invoiceTransNo)
                    _invoiceTransNo = value
                    OnPropertyChanged("InvoiceTransNo")
                End If
            End Set
        End Property
        Private _invoiceTransNo As Nullable(Of Integer)

        ''' <summary>
        ''' A Nullable Guid. It and every billing property through BillingToDate are listed in
        ''' GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property PupilBillingPeriod As Nullable(Of System.Guid)
            Get
                Return _pupilBillingPeriod
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_pupilBillingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("PupilBillingPeriod", _pupilBillingPeriod)
                    _pupilBillingPeriod = value
                    OnPropertyChanged("PupilBillingPeriod")
                End If
            End Set
        End Property
        Private _pupilBillingPeriod As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property BillingPeriodDsc As String
            Get
                Return _billingPeriodDsc
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_billingPeriodDsc, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodDsc", _billingPeriodDsc)
                    _billingPeriodDsc = value
                    OnPropertyChanged("BillingPeriodDsc")
                End If
            End Set
        End Property
        Private _billingPeriodDsc As String

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties. It is separate from PupilBillingPeriod
        ''' and tracked on its own.
        ''' </summary>
        <DataMember()>
        Public Property BillingPeriod As Nullable(Of System.Guid)
            Get
                Return _billingPeriod
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_billingPeriod, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriod", _billingPeriod)
                    _billingPeriod = value
                    OnPropertyChanged("BillingPeriod")
                End If
            End Set
        End Property
        Private _billingPeriod As Nullable(Of System.Guid)

        ''' <summary>
        ''' A Nullable Integer listed in GetDataboundProperties, unlike the Short
        ''' ProvisionPeriodYear.
        ''' </summary>
        <DataMember()>
        Public Property BillingPeriodYear As Nullable(Of Integer)
            Get
                Return _billingPeriodYear
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If Not Object.Equals(_billingPeriodYear, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodYear", _billingPeriodYear)
                    _billingPeriodYear = value
                    OnPropertyChanged("BillingPeriodYear")
                End If
            End Set
        End Property
        Private _billingPeriodYear As Nullable(Of Integer)

        ''' <summary>
        ''' A Nullable Integer listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property BillingPeriodNo As Nullable(Of Integer)
            Get
                Return _billingPeriodNo
            End Get
            Set(ByVal value As Nullable(Of Integer))
                If Not Object.Equals(_billingPeriodNo, value) Then
                    ChangeTracker.RecordOriginalValue("BillingPeriodNo", _billingPeriodNo)
                    _billingPeriodNo = value
                    OnPropertyChanged("BillingPeriodNo")
                End If
            End Set
        End Property
        Private _billingPeriodNo As Nullable(Of Integer)

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. It is compared by ticks.
        ''' </summary>
        <DataMember()>
        Public Property BillingFromDate As Nullable(Of System.DateTime)
            Get
                Return _billingFromDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_billingFromDate, value) Then
                    ChangeTracker.RecordOriginalValue("BillingFromDate", _billingFromDate)
                    _billingFromDate = value
                    OnPropertyChanged("BillingFromDate")
                End If
            End Set
        End Property
        Private _billingFromDate As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Nothing requires it to fall after
        ''' BillingFromDate.
        ''' </summary>
        <DataMember()>
        Public Property BillingToDate As Nullable(Of System.DateTime)
            Get
                Return _billingToDate
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_billingToDate, value) Then
                    ChangeTracker.RecordOriginalValue("BillingToDate", _billingToDate)
                    _billingToDate = value
                    OnPropertyChanged("BillingToDate")
                End If
            End Set
        End Property
        Private _billingToDate As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Boolean that is not in GetDataboundProperties. It starts False, so setting False on a
        ''' fresh instance records nothing, while setting True records False.
        ''' </summary>
        <DataMember()>
        Public Property RequiresAudition As Boolean
            Get
                Return _requiresAudition
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_requiresAudition, value) Then
                    ChangeTracker.RecordOriginalValue("RequiresAudition", _requiresAudition)
                    _requiresAudition = value
                    OnPropertyChanged("RequiresAudition")
                End If
            End Set
        End Property
        Private _requiresAudition As Boolean

        ''' <summary>
        ''' A Boolean that is not in GetDataboundProperties. It follows the same default-False rule
        ''' as RequiresAudition.
        ''' </summary>
        <DataMember()>
        Public Property UnaccompaniedLeaver As Boolean
            Get
                Return _unaccompaniedLeaver
            End Get
            Set(ByVal value As Boolean)
                If Not Object.Equals(_unaccompaniedLeaver, value) Then
                    ChangeTracker.RecordOriginalValue("UnaccompaniedLeaver", _unaccompaniedLeaver)
                    _unaccompaniedLeaver = value
                    OnPropertyChanged("UnaccompaniedLeaver")
                End If
            End Set
        End Property
        Private _unaccompaniedLeaver As Boolean

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Nothing checks it against
        ''' SuspensionEnds.
        ''' </summary>
        <DataMember()>
        Public Property SuspensionStarts As Nullable(Of System.DateTime)
            Get
                Return _suspensionStarts
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_suspensionStarts, value) Then
                    ChangeTracker.RecordOriginalValue("SuspensionStarts", _suspensionStarts)
                    _suspensionStarts = value
                    OnPropertyChanged("SuspensionStarts")
                End If
            End Set
        End Property
        Private _suspensionStarts As Nullable(Of System.DateTime)

        ''' <summary>
        ''' A Nullable DateTime listed in GetDataboundProperties. Clearing it to empty records the
        ''' previous date.
        ''' </summary>
        <DataMember()>
        Public Property SuspensionEnds As Nullable(Of System.DateTime)
            Get
                Return _suspensionEnds
            End Get
            Set(ByVal value As Nullable(Of System.DateTime))
                If Not Object.Equals(_suspensionEnds, value) Then
                    ChangeTracker.RecordOriginalValue("SuspensionEnds", _suspensionEnds)
                    _suspensionEnds = value
                    OnPropertyChanged("SuspensionEnds")
                End If
            End Set
        End Property
        Private _suspensionEnds As Nullable(Of System.DateTime)

        ''' <summary>
        ''' An Integer that is not in GetDataboundProperties. It is tracked like any other field, so
        ''' assigning a new count marks the entity Modified.
        ''' </summary>
        <DataMember()>
        Public Property RecordCount As Integer
            Get
                Return _recordCount
            End Get
            Set(ByVal value As Integer)
                If Not Object.Equals(_recordCount, value) Then
                    ChangeTracker.RecordOriginalValue("RecordCount", _recordCount)
                    _recordCount = value
                    OnPropertyChanged("RecordCount")
                End If
            End Set
        End Property
        Private _recordCount As Integer

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties.
        ''' </summary>
        <DataMember()>
        Public Property HireID As Nullable(Of System.Guid)
            Get
                Return _hireID
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_hireID, value) Then
                    ChangeTracker.RecordOriginalValue("HireID", _hireID)
                    _hireID = value
                    OnPropertyChanged("HireID")
                End If
            End Set
        End Property
        Private _hireID As Nullable(Of System.Guid)

        ''' <summary>
        ''' A Nullable Guid listed in GetDataboundProperties. It is kept separate from
        ''' InvoiceTransID.
        ''' </summary>
        <DataMember()>
        Public Property SubsidyInvoiceTransID As Nullable(Of System.Guid)
            Get
                Return _subsidyInvoiceTransID
            End Get
            Set(ByVal value As Nullable(Of System.Guid))
                If Not Object.Equals(_subsidyInvoiceTransID, value) Then
                    ChangeTracker.RecordOriginalValue("SubsidyInvoiceTransID", _subsidyInvoiceTransID)
                    _subsidyInvoiceTransID = value
                    OnPropertyChanged("SubsidyInvoiceTransID")
                End If
            End Set
        End Property
        Private _subsidyInvoiceTransID As Nullable(Of System.Guid)

        ''' <summary>
        ''' A string that is not in GetDataboundProperties. It is the last primitive property and
        ''' follows the same compare, record, store and notify order.
        ''' </summary>
        <DataMember()>
        Public Property ContractType As String
            Get
                Return _contractType
            End Get
            Set(ByVal value As String)
                If Not Object.Equals(_contractType, value) Then
                    ChangeTracker.RecordOriginalValue("ContractType", _contractType)
                    _contractType = value
                    OnPropertyChanged("ContractType")
                End If
            End Set
        End Property
        Private _contractType As String

#End Region

#Region "Change Tracking"

        ''' <summary>
        ''' The event is declared Private but bound to INotifyPropertyChanged.PropertyChanged.
        ''' Outside code can subscribe only through an INotifyPropertyChanged reference. RaiseEvent
        ''' with no subscribers does nothing.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Every primitive setter calls this after storing its value. Unchanged and Modified become
        ''' Modified. Added and Deleted are left as they are, because overwriting them would lose
        ''' the fact that the object is new or marked for removal.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
            If ((ChangeTracker.State <> ObjectState.Added) _
                        AndAlso (ChangeTracker.State <> ObjectState.Deleted)) Then
                ' Example: the tracker is Unchanged and VenueName goes from "A" to "B".
                ' RecordOriginalValue has already received "A", State becomes Modified, and the
                ' event is raised for VenueName. A second edit finds Modified and assigns Modified
                ' again. Since the only state written here is Modified,
                ' HandleObjectStateChanging's Deleted branch is not reached from this line.
                ChangeTracker.State = ObjectState.Modified
            End If
            ' The event is raised whatever the state, including Added and Deleted, so listeners
            ' see every stored change even when the state is left alone.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Raises PropertyChanged but leaves the tracker state untouched. A change announced
        ''' through this method therefore does not mark the entity Modified.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Marked NonSerialized, so field-based serialization of this Serializable type skips the
        ''' field. In the data-contract form, the tracker travels through the ChangeTracker
        ''' property's DataMember instead.
        ''' </summary>
        <NonSerialized()>
        Private _changeTracker As ObjectChangeTracker

        ''' <summary>
        ''' The getter never returns Nothing, because a missing tracker is created when the property
        ''' is read. Every setter reads this property, so the first real change on an object without
        ''' a tracker creates one.
        ''' </summary>
        <DataMember()>
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                If (Me._changeTracker Is Nothing) Then
                    Me._changeTracker = New ObjectChangeTracker()
                    ' The handler is attached only when a tracker is created here, once per
                    ' tracker instance, so repeated reads do not stack handlers.
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                Return Me._changeTracker
            End Get
            Set(ByVal value As ObjectChangeTracker)
                ' Detaching first means a tracker that has been replaced no longer calls back into
                ' this entity when its own state changes later. When the field is Nothing, there
                ' is nothing to detach.
                If (Not (Me._changeTracker) Is Nothing) Then
                    RemoveHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                ' Assigning Nothing is allowed. The next read of ChangeTracker then creates a
                ' fresh tracker with the handler attached.
                Me._changeTracker = value
                If (Not (Me._changeTracker) Is Nothing) Then
                    ' DataContractSerializer assigns this DataMember through the setter. A
                    ' deserialized or cloned entity therefore gets the handler wired to its own
                    ' tracker.
                    AddHandler Me._changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reacts only to a pending change to Deleted; every other new state is ignored. Clearing
        ''' happens while the state is changing, before anything else sees the entity as Deleted.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            If (e.NewState = ObjectState.Deleted) Then
                ' ClearNavigationProperties has an empty body in this class, so what deletion
                ' clears depends on an override in a derived type.
                Me.ClearNavigationProperties()
            End If
        End Sub

        ''' <summary>
        ''' Only the two deserialization callbacks write this flag, through the private setter.
        ''' Derived types can read it to tell a serializer-driven assignment from an ordinary one.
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

        ''' <summary>
        ''' Runs before the serializer assigns any DataMember, so the flag is True while the setters
        ''' receive the serialized values.
        ''' </summary>
        <OnDeserializing()>
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            Me.IsDeserializing = True
        End Sub

        <OnDeserialized()>
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Cleared once every member has been assigned, so later setter calls are ordinary
            ' edits again.
            Me.IsDeserializing = False
            ' Goes through the ChangeTracker getter, so if no tracker was assigned during reading,
            ' one is created and wired before tracking is switched on. After this line every
            ' deserialized entity, including each result of Clone, has ChangeTrackingEnabled set
            ' to True.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub

        ''' <summary>
        ''' An overridable hook with an empty body. In the code shown it is called only from
        ''' HandleObjectStateChanging, on the way to Deleted.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
        End Sub

#End Region


        ''' <summary>
        ''' Returns the PupilID backing field directly. The key therefore follows any later
        ''' reassignment of PupilID, and on an instance whose PupilID was never set it is the Guid
        ''' default.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            Return Me._pupilID
        End Function

        ''' <summary>
        ''' Returns the same zero-length string for every instance, whatever its field values.
        ''' </summary>
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so a caller can change the result without affecting
        ''' anyone else. It holds 57 names in declaration order: all 30 Nullable(Of ...) properties
        ''' and 27 of the String properties. No property of a non-nullable value type (Guid,
        ''' DateTime, Integer, Short, Byte or Boolean) is included, and strings such as VenueName,
        ''' ActivityDsc, TuitionNotes and ContractType are left out.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            Dim properties As List(Of String) = New List(Of String)
            properties.Add("VenueContactID")
            properties.Add("VenueArea")
            properties.Add("VenueDepartment")
            properties.Add("CourseId")
            properties.Add("CourseDsc")
            properties.Add("CourseShortDsc")
            properties.Add("CourseModuleId")
            properties.Add("ModuleDsc")
            properties.Add("ModuleShortDsc")
            properties.Add("TuitionFinishDate")
            properties.Add("TuitionDetailEndDate")
            properties.Add("TransferredFrom")
            properties.Add("TransferredTo")
            properties.Add("TransferredOutDate")
            properties.Add("CoachRoute")
            properties.Add("CoachRouteDsc")
            properties.Add("CoachRouteStop")
            properties.Add("CoachRouteStopDsc")
            properties.Add("CoachRouteStopNo")
            properties.Add("CoachRouteDepartTime")
            properties.Add("CoachRouteReturnTime")
            properties.Add("BillingType")
            properties.Add("Teachers")
            properties.Add("LessonTypeDsc")
            properties.Add("FirstLessonDayDsc")
            properties.Add("FirstLessonDay")
            properties.Add("RemissionDsc")
            properties.Add("SubsidyDsc")
            properties.Add("AssessmentCode")
            properties.Add("AssessmentValue")
            properties.Add("NQEQUIV")
            properties.Add("ActivityRateDsc")
            properties.Add("ActivityRateShortDsc")
            properties.Add("Debtor")
            properties.Add("AccountNo")
            properties.Add("DebtorName")
            properties.Add("DebtorAddressLine1")
            properties.Add("DebtorAddressLine2")
            properties.Add("DebtorTown")
            properties.Add("DebtorCounty")
            properties.Add("DebtorPostCode")
            properties.Add("DebtorLandLine1")
            properties.Add("DebtorMobile1")
            properties.Add("DebtorEmail")
            properties.Add("InvoiceTransID")
            properties.Add("InvoiceTransNo")
            properties.Add("PupilBillingPeriod")
            properties.Add("BillingPeriodDsc")
            properties.Add("BillingPeriod")
            properties.Add("BillingPeriodYear")
            properties.Add("BillingPeriodNo")
            properties.Add("BillingFromDate")
            properties.Add("BillingToDate")
            properties.Add("SuspensionStarts")
            properties.Add("SuspensionEnds")
            properties.Add("HireID")
            ' This is the last entry. A property added to the class is not reported here until a
            ' matching Add line is written, and each name must match its property's spelling
            ' exactly to refer to it.
            properties.Add("SubsidyInvoiceTransID")

            Return properties
        End Function

        ''' <summary>
        ''' Lowercases the name and then returns Nothing for every input, so this entity reports no
        ''' parent type for any foreign key. Passing Nothing raises a NullReferenceException at
        ''' ToLower, before the return is reached.
        ''' </summary>
        Public Function GetParentEntityType(ByVal ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            Dim PropName As String = ForeignKeyPropertyName.ToLower()

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns a zero-length string for every instance, so callers get no plural name from this
        ''' type.
        ''' </summary>
        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function

        ''' <summary>
        ''' Returns False for every entity and changes no collection. A Nothing argument raises a
        ''' NullReferenceException at GetType before the return.
        ''' </summary>
        Public Function AddEntityToCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            Dim EntityType As Type = Entity.GetType()

            Return False
        End Function

        ''' <summary>
        ''' Works like AddEntityToCollection: it returns False for every entity and removes nothing,
        ''' and a Nothing argument throws at GetType.
        ''' </summary>
        Public Function RemoveEntityFromCollection(ByVal Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            Dim EntityType As Type = Entity.GetType()

            Return False
        End Function

        ''' <summary>
        ''' Makes a deep copy by writing every DataMember, including ChangeTracker, to an in-memory
        ''' stream and reading it back as a new object. Reading goes through the property setters
        ''' and the deserialization callbacks, so the copy gets its own tracker wiring and ends with
        ''' tracking enabled. Because IsReference is True, references repeated inside the copied
        ''' graph stay shared within the copy.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is created for this exact type on each call. The root it reads back
            ' is therefore a vwPupilLesson, which the DirectCast below depends on.
            Dim DC As New System.Runtime.Serialization.DataContractSerializer(GetType(vwPupilLesson))

            Using ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                ' Writes the whole object, leaving the stream position at its end.
                DC.WriteObject(ms, Me)
                ' Rewinds the stream. Without this, ReadObject would start at the end of the
                ' written data and find nothing to read.
                ms.Position = 0
                ' Reading runs OnDeserializingMethod, then the DataMember setters, then
                ' OnDeserializedMethod on the new instance.
                Dim obj = DC.ReadObject(ms)
                ' The result is returned inside the Using block, and the stream is still disposed
                ' when the method exits.
                Return DirectCast(obj, vwPupilLesson)
            End Using
        End Function

    End Class

End Namespace
