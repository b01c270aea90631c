' Holds one teacher-session view row as a set of DataMember properties that DataContractSerializer
' writes and reads, and records each real edit in an ObjectChangeTracker that travels with the
' row. Each setter reaches the tracker through the ChangeTracker getter, which creates it on first
' use and wires HandleObjectStateChanging to it. The setter then stores the old value, assigns the
' new one and calls OnPropertyChanged, which moves the tracker to Modified unless it is Added or
' Deleted and then raises PropertyChanged. When the tracker reports a move to Deleted,
' HandleObjectStateChanging calls the overridable ClearNavigationProperties. During reading,
' OnDeserializingMethod raises IsDeserializing before the setters fill the row, and
' OnDeserializedMethod lowers it and turns tracking on once the tracker from the stream is in
' place; Clone uses this same round trip to build its copy.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.ComponentModel
Namespace Models
    ''' <summary>
    ''' A view row for one teacher session, copied between client and server by
    ''' DataContractSerializer. IsReference:=true writes each instance once with an id, so an
    ''' instance that appears twice in a graph comes back as one shared instance. Every data setter
    ''' runs the same three steps: compare, record the old value, then assign and notify.
    ''' </summary>
    <Serializable()> _
    <DataContractAttribute(IsReference:=true)> _
    Public Class vwTeacherSession
        Implements IObjectWithChangeTracker, INotifyPropertyChanged
    
        #Region "Primitive Properties"
    
        ''' <summary>
        ''' The member has no Name argument, so the property name itself is the name written to the
        ''' stream. Renaming a property changes the data contract, and both ends of the wire must be
        ''' renamed together.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property TeacherContractLineDetail As System.Guid
            Get
                ' Getters return the field directly and never read ChangeTracker, so reading a
                ' property, including the reads WriteObject makes while serializing, never records
                ' anything or raises an event.
                Return _teacherContractLineDetail
            End Get
            Set
                ' This guard means nothing is recorded and no event is raised when the same value
                ' is assigned again. A Guid is boxed and compared by value, so assigning an equal
                ' Guid is not a change.
                If Not Object.Equals(_teacherContractLineDetail, value) Then
                    ' The string literal must match the property name exactly, because the
                    ' compiler does not check it. This call reads the field before it is
                    ' overwritten, so it has to stay ahead of the assignment. Reading
                    ' ChangeTracker here creates the tracker on first use.
                    ChangeTracker.RecordOriginalValue("TeacherContractLineDetail", _teacherContractLineDetail)    
                    ' The field is assigned between the record call and the notify call, so a
                    ' PropertyChanged handler that reads this property back already gets the new
                    ' value.
                    _teacherContractLineDetail = value
                    ' Beyond raising PropertyChanged, this also moves the tracker to Modified
                    ' unless the record is Added or Deleted.
                    OnPropertyChanged("TeacherContractLineDetail")
                End If
            End Set
        End Property
        ''' <summary>
        ''' EntityKey returns this same field, so the key and this property always give the same
        ''' value, and changing the property changes the key at once.
        ''' </summary>
        Private _teacherContractLineDetail As System.Guid
    
        ''' <summary>
        ''' Being Nullable, this can hold no task result at all; DataContractSerializer writes
        ''' Nothing as a nil element and reads that back as Nothing rather than as a Guid value.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserTaskResult As System.Nullable(Of System.Guid)
            Get
                Return _diaryUserTaskResult
            End Get
            Set
                ' Object.Equals on a boxed Nullable treats two Nothing values as equal. Going from
                ' Nothing to a Guid, or from a Guid back to Nothing, counts as a change and is
                ' recorded.
                If Not Object.Equals(_diaryUserTaskResult, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserTaskResult", _diaryUserTaskResult)    
                    _diaryUserTaskResult = value
                    OnPropertyChanged("DiaryUserTaskResult")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Nothing on a new instance, so the first assignment of any Guid passes the guard and is
        ''' recorded as a change away from Nothing.
        ''' </summary>
        Private _diaryUserTaskResult As System.Nullable(Of System.Guid)
    
        <DataMemberAttribute()> _
        Public Property PayAuthorizedBy As System.Nullable(Of System.Guid)
            Get
                Return _payAuthorizedBy
            End Get
            Set
                If Not Object.Equals(_payAuthorizedBy, value) Then
                    ' The original handed over here can itself be Nothing; in the other direction,
                    ' assigning Nothing over a stored Guid passes the guard and hands that Guid
                    ' over as the original.
                    ChangeTracker.RecordOriginalValue("PayAuthorizedBy", _payAuthorizedBy)    
                    _payAuthorizedBy = value
                    OnPropertyChanged("PayAuthorizedBy")
                End If
            End Set
        End Property
        Private _payAuthorizedBy As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' The DataMember has IsRequired False by default, so a stream that omits this member never
        ''' calls the setter and the field keeps its default, with nothing recorded for it.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserOrgStartDateTime As System.DateTime
            Get
                Return _diaryUserOrgStartDateTime
            End Get
            Set
                ' DateTime equality compares ticks only and ignores Kind. A Local and a Utc value
                ' with the same ticks are treated as equal, so the second assignment is skipped
                ' and Kind is not updated.
                If Not Object.Equals(_diaryUserOrgStartDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserOrgStartDateTime", _diaryUserOrgStartDateTime)    
                    _diaryUserOrgStartDateTime = value
                    OnPropertyChanged("DiaryUserOrgStartDateTime")
                End If
            End Set
        End Property
        ''' <summary>
        ''' A non-nullable DateTime holds DateTime.MinValue until it is assigned.
        ''' </summary>
        Private _diaryUserOrgStartDateTime As System.DateTime
    
        ''' <summary>
        ''' Two values one tick apart count as different, so a time with its milliseconds dropped,
        ''' such as 09:00:00.500 written back as 09:00:00, is recorded as a change when reassigned.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserStartDateTime As System.DateTime
            Get
                Return _diaryUserStartDateTime
            End Get
            Set
                If Not Object.Equals(_diaryUserStartDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserStartDateTime", _diaryUserStartDateTime)    
                    _diaryUserStartDateTime = value
                    OnPropertyChanged("DiaryUserStartDateTime")
                End If
            End Set
        End Property
        Private _diaryUserStartDateTime As System.DateTime
    
        <DataMemberAttribute()> _
        Public Property DiaryUserOrgDuration As System.Int16
            Get
                Return _diaryUserOrgDuration
            End Get
            Set
                ' Int16 holds -32768 to 32767. Assigning a larger Integer throws OverflowException
                ' while overflow checking is on, and it does so before this setter runs.
                If Not Object.Equals(_diaryUserOrgDuration, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserOrgDuration", _diaryUserOrgDuration)    
                    _diaryUserOrgDuration = value
                    OnPropertyChanged("DiaryUserOrgDuration")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Starts at 0, so assigning 0 to a new instance is seen as no change; the guard fails,
        ''' ChangeTracker is not read and no tracker is created by this setter.
        ''' </summary>
        Private _diaryUserOrgDuration As System.Int16
    
        <DataMemberAttribute()> _
        Public Property DiaryUserDuration As System.Int16
            Get
                Return _diaryUserDuration
            End Get
            Set
                ' Object.Equals would call a boxed Int16 5 and a boxed Integer 5 unequal, but both
                ' sides here are Int16 because the setter's value has the property's type, so only
                ' the number decides.
                If Not Object.Equals(_diaryUserDuration, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserDuration", _diaryUserDuration)    
                    _diaryUserDuration = value
                    OnPropertyChanged("DiaryUserDuration")
                End If
            End Set
        End Property
        Private _diaryUserDuration As System.Int16
    
        <DataMemberAttribute()> _
        Public Property PayAuthorizedDate As System.Nullable(Of System.DateTime)
            Get
                Return _payAuthorizedDate
            End Get
            Set
                ' A Nullable DateTime holding a value compares by ticks like a plain DateTime; the
                ' guard passes only when one side is Nothing and the other is not, or when the
                ' tick counts differ.
                If Not Object.Equals(_payAuthorizedDate, value) Then
                    ChangeTracker.RecordOriginalValue("PayAuthorizedDate", _payAuthorizedDate)    
                    _payAuthorizedDate = value
                    OnPropertyChanged("PayAuthorizedDate")
                End If
            End Set
        End Property
        Private _payAuthorizedDate As System.Nullable(Of System.DateTime)
    
        <DataMemberAttribute()> _
        Public Property PayClaimProcessed As System.Nullable(Of System.DateTime)
            Get
                Return _payClaimProcessed
            End Get
            Set
                If Not Object.Equals(_payClaimProcessed, value) Then
                    ChangeTracker.RecordOriginalValue("PayClaimProcessed", _payClaimProcessed)    
                    _payClaimProcessed = value
                    OnPropertyChanged("PayClaimProcessed")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Nothing on a new instance; assigning Nothing over a stored date passes the guard, hands
        ''' that date over as the original and goes through OnPropertyChanged like any other edit.
        ''' </summary>
        Private _payClaimProcessed As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' An Int16 can be negative, and no range check is made before storing, so -15 is accepted
        ''' as readily as 15.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserBreakTime As System.Int16
            Get
                Return _diaryUserBreakTime
            End Get
            Set
                If Not Object.Equals(_diaryUserBreakTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserBreakTime", _diaryUserBreakTime)    
                    _diaryUserBreakTime = value
                    OnPropertyChanged("DiaryUserBreakTime")
                End If
            End Set
        End Property
        Private _diaryUserBreakTime As System.Int16
    
        ''' <summary>
        ''' Adding two Int16 values in VB gives an Int16, so summing this with DiaryUserBreakTime
        ''' when both are 30000 overflows; widening each to Integer first keeps the sum of 60000.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserTravelTime As System.Int16
            Get
                Return _diaryUserTravelTime
            End Get
            Set
                If Not Object.Equals(_diaryUserTravelTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserTravelTime", _diaryUserTravelTime)    
                    _diaryUserTravelTime = value
                    OnPropertyChanged("DiaryUserTravelTime")
                End If
            End Set
        End Property
        Private _diaryUserTravelTime As System.Int16
    
        <DataMemberAttribute()> _
        Public Property DiaryUserTravelMileage As System.Single
            Get
                Return _diaryUserTravelMileage
            End Get
            Set
                ' Single.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. Assigning
                ' NaN over NaN, or -0.0 over 0.0, is not recorded as a change.
                If Not Object.Equals(_diaryUserTravelMileage, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserTravelMileage", _diaryUserTravelMileage)    
                    _diaryUserTravelMileage = value
                    OnPropertyChanged("DiaryUserTravelMileage")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Single keeps about seven significant digits, so 16777217 is stored as 16777216, and
        ''' assigning 16777217 again afterwards converts to the same Single and counts as no change.
        ''' </summary>
        Private _diaryUserTravelMileage As System.Single
    
        <DataMemberAttribute()> _
        Public Property DiaryUserTaskResultDsc As System.String
            Get
                Return _diaryUserTaskResultDsc
            End Get
            Set
                ' String comparison is ordinal and case-sensitive. Changing "smith" to "Smith" is
                ' recorded as a change, and Nothing and a zero-length string count as different
                ' values.
                If Not Object.Equals(_diaryUserTaskResultDsc, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserTaskResultDsc", _diaryUserTaskResultDsc)    
                    _diaryUserTaskResultDsc = value
                    OnPropertyChanged("DiaryUserTaskResultDsc")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Starts as Nothing; no trimming or length limit is applied anywhere here, so whatever
        ''' string is assigned is stored and serialized as it was given.
        ''' </summary>
        Private _diaryUserTaskResultDsc As System.String
    
        ''' <summary>
        ''' A Nullable Boolean has three states: Nothing, True and False. Moving from Nothing to
        ''' False is a change and is recorded, even though False is what a plain Boolean starts
        ''' with.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserPayTeacher As System.Nullable(Of System.Boolean)
            Get
                Return _diaryUserPayTeacher
            End Get
            Set
                If Not Object.Equals(_diaryUserPayTeacher, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserPayTeacher", _diaryUserPayTeacher)    
                    _diaryUserPayTeacher = value
                    OnPropertyChanged("DiaryUserPayTeacher")
                End If
            End Set
        End Property
        Private _diaryUserPayTeacher As System.Nullable(Of System.Boolean)
    
        ''' <summary>
        ''' In a VB If statement a Nothing value here behaves as False, yet for this setter's guard
        ''' Nothing and False are different values, so assigning False over Nothing is recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserMakeupRequired As System.Nullable(Of System.Boolean)
            Get
                Return _diaryUserMakeupRequired
            End Get
            Set
                If Not Object.Equals(_diaryUserMakeupRequired, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserMakeupRequired", _diaryUserMakeupRequired)    
                    _diaryUserMakeupRequired = value
                    OnPropertyChanged("DiaryUserMakeupRequired")
                End If
            End Set
        End Property
        Private _diaryUserMakeupRequired As System.Nullable(Of System.Boolean)
    
        ''' <summary>
        ''' Only the number matters to the guard, so assigning the session number a row already
        ''' holds is silent; a value outside the Int16 range cannot reach this setter at all.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property SessionNo As System.Int16
            Get
                Return _sessionNo
            End Get
            Set
                If Not Object.Equals(_sessionNo, value) Then
                    ChangeTracker.RecordOriginalValue("SessionNo", _sessionNo)    
                    _sessionNo = value
                    OnPropertyChanged("SessionNo")
                End If
            End Set
        End Property
        Private _sessionNo As System.Int16
    
        ''' <summary>
        ''' Independent of SessionNo: nothing here ties the two together, so setting one never
        ''' reads, checks or changes the other.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property SessionMakeUpNo As System.Int16
            Get
                Return _sessionMakeUpNo
            End Get
            Set
                If Not Object.Equals(_sessionMakeUpNo, value) Then
                    ChangeTracker.RecordOriginalValue("SessionMakeUpNo", _sessionMakeUpNo)    
                    _sessionMakeUpNo = value
                    OnPropertyChanged("SessionMakeUpNo")
                End If
            End Set
        End Property
        Private _sessionMakeUpNo As System.Int16
    
        ''' <summary>
        ''' A plain Boolean starts False, so setting False on a new instance is no change; setting
        ''' True is recorded with False as the original.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property ExtraSession As System.Boolean
            Get
                Return _extraSession
            End Get
            Set
                If Not Object.Equals(_extraSession, value) Then
                    ChangeTracker.RecordOriginalValue("ExtraSession", _extraSession)    
                    _extraSession = value
                    OnPropertyChanged("ExtraSession")
                End If
            End Set
        End Property
        Private _extraSession As System.Boolean
    
        ''' <summary>
        ''' Separate from DiaryUserStartDateTime; each has its own field, its own recorded original
        ''' and its own PropertyChanged name, so editing one leaves the other untouched.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryVenueStartDateTime As System.DateTime
            Get
                Return _diaryVenueStartDateTime
            End Get
            Set
                If Not Object.Equals(_diaryVenueStartDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueStartDateTime", _diaryVenueStartDateTime)    
                    _diaryVenueStartDateTime = value
                    OnPropertyChanged("DiaryVenueStartDateTime")
                End If
            End Set
        End Property
        Private _diaryVenueStartDateTime As System.DateTime
    
        <DataMemberAttribute()> _
        Public Property DiaryVenueDuration As System.Int16
            Get
                Return _diaryVenueDuration
            End Get
            Set
                If Not Object.Equals(_diaryVenueDuration, value) Then
                    ' The name string passed here and the one passed to OnPropertyChanged below
                    ' must match each other and the property, or the original goes out under one
                    ' name and the notification under another.
                    ChangeTracker.RecordOriginalValue("DiaryVenueDuration", _diaryVenueDuration)    
                    _diaryVenueDuration = value
                    OnPropertyChanged("DiaryVenueDuration")
                End If
            End Set
        End Property
        Private _diaryVenueDuration As System.Int16
    
        ''' <summary>
        ''' Nullable Guid listed in GetDataboundProperties, as is its description VenueRoomDsc.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property VenueRoom As System.Nullable(Of System.Guid)
            Get
                Return _venueRoom
            End Get
            Set
                If Not Object.Equals(_venueRoom, value) Then
                    ChangeTracker.RecordOriginalValue("VenueRoom", _venueRoom)    
                    _venueRoom = value
                    OnPropertyChanged("VenueRoom")
                End If
            End Set
        End Property
        Private _venueRoom As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Nothing here keeps VenueRoomDsc in step with VenueRoom; assigning a new VenueRoom leaves
        ''' the description as it was until it is set separately.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property VenueRoomDsc As System.String
            Get
                Return _venueRoomDsc
            End Get
            Set
                If Not Object.Equals(_venueRoomDsc, value) Then
                    ChangeTracker.RecordOriginalValue("VenueRoomDsc", _venueRoomDsc)    
                    _venueRoomDsc = value
                    OnPropertyChanged("VenueRoomDsc")
                End If
            End Set
        End Property
        Private _venueRoomDsc As System.String
    
        ''' <summary>
        ''' This is a plain data member with no link to ChangeTracker.State. Like any other
        ''' property, setting it also marks the tracker Modified through OnPropertyChanged.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Modified As System.Boolean
            Get
                Return _modified
            End Get
            Set
                ' Setting this to False does not take the tracker out of Modified; the change
                ' still runs OnPropertyChanged, which marks the tracker Modified if it is in any
                ' state other than Added or Deleted.
                If Not Object.Equals(_modified, value) Then
                    ChangeTracker.RecordOriginalValue("Modified", _modified)    
                    _modified = value
                    OnPropertyChanged("Modified")
                End If
            End Set
        End Property
        Private _modified As System.Boolean
    
        ''' <summary>
        ''' Like every DateTime member here, an unassigned instance holds DateTime.MinValue, and
        ''' assigning that same value is no change, so nothing is recorded for it.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryVenueOrgStartDateTime As System.DateTime
            Get
                Return _diaryVenueOrgStartDateTime
            End Get
            Set
                If Not Object.Equals(_diaryVenueOrgStartDateTime, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueOrgStartDateTime", _diaryVenueOrgStartDateTime)    
                    _diaryVenueOrgStartDateTime = value
                    OnPropertyChanged("DiaryVenueOrgStartDateTime")
                End If
            End Set
        End Property
        Private _diaryVenueOrgStartDateTime As System.DateTime
    
        <DataMemberAttribute()> _
        Public Property DiaryVenueOrgDuration As System.Int16
            Get
                Return _diaryVenueOrgDuration
            End Get
            Set
                If Not Object.Equals(_diaryVenueOrgDuration, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueOrgDuration", _diaryVenueOrgDuration)    
                    _diaryVenueOrgDuration = value
                    OnPropertyChanged("DiaryVenueOrgDuration")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The serializer reads and writes this through the property, because the DataMember
        ''' attribute is on the property, so the setter's guard, record and notify steps run during
        ''' reading too.
        ''' </summary>
        Private _diaryVenueOrgDuration As System.Int16
    
        <DataMemberAttribute()> _
        Public Property OrgVenueRoom As System.Nullable(Of System.Guid)
            Get
                Return _orgVenueRoom
            End Get
            Set
                ' When both the old and new values are Nothing the guard fails, so clearing a room
                ' that is already Nothing records nothing and raises no event.
                If Not Object.Equals(_orgVenueRoom, value) Then
                    ChangeTracker.RecordOriginalValue("OrgVenueRoom", _orgVenueRoom)    
                    _orgVenueRoom = value
                    OnPropertyChanged("OrgVenueRoom")
                End If
            End Set
        End Property
        Private _orgVenueRoom As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Kept apart from VenueRoomDsc; the two strings are never compared with or copied into
        ''' each other here.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property OrgVenueRoomDsc As System.String
            Get
                Return _orgVenueRoomDsc
            End Get
            Set
                If Not Object.Equals(_orgVenueRoomDsc, value) Then
                    ChangeTracker.RecordOriginalValue("OrgVenueRoomDsc", _orgVenueRoomDsc)    
                    _orgVenueRoomDsc = value
                    OnPropertyChanged("OrgVenueRoomDsc")
                End If
            End Set
        End Property
        Private _orgVenueRoomDsc As System.String
    
        <DataMemberAttribute()> _
        Public Property DiaryVenueTaskResult As System.Nullable(Of System.Guid)
            Get
                Return _diaryVenueTaskResult
            End Get
            Set
                If Not Object.Equals(_diaryVenueTaskResult, value) Then
                    ' If this call throws, the field is not assigned and no event is raised,
                    ' because the assignment and the notify call come after it.
                    ChangeTracker.RecordOriginalValue("DiaryVenueTaskResult", _diaryVenueTaskResult)    
                    _diaryVenueTaskResult = value
                    OnPropertyChanged("DiaryVenueTaskResult")
                End If
            End Set
        End Property
        Private _diaryVenueTaskResult As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' The comparison is by code point, so two strings that render alike but are built from
        ''' different characters, such as a precomposed accented letter and a letter followed by a
        ''' combining accent, count as different.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryVenueTaskResultDsc As System.String
            Get
                Return _diaryVenueTaskResultDsc
            End Get
            Set
                If Not Object.Equals(_diaryVenueTaskResultDsc, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryVenueTaskResultDsc", _diaryVenueTaskResultDsc)    
                    _diaryVenueTaskResultDsc = value
                    OnPropertyChanged("DiaryVenueTaskResultDsc")
                End If
            End Set
        End Property
        Private _diaryVenueTaskResultDsc As System.String
    
        ''' <summary>
        ''' Each assignment of a different Guid raises one PropertyChanged named Schedule, with this
        ''' instance as the sender.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Schedule As System.Nullable(Of System.Guid)
            Get
                Return _schedule
            End Get
            Set
                If Not Object.Equals(_schedule, value) Then
                    ChangeTracker.RecordOriginalValue("Schedule", _schedule)    
                    _schedule = value
                    OnPropertyChanged("Schedule")
                End If
            End Set
        End Property
        Private _schedule As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Changing this from one Guid to another and back again raises two events and leaves the
        ''' tracker Modified, because nothing in this class compares the current value with the
        ''' first recorded original.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Provision As System.Nullable(Of System.Guid)
            Get
                Return _provision
            End Get
            Set
                If Not Object.Equals(_provision, value) Then
                    ChangeTracker.RecordOriginalValue("Provision", _provision)    
                    _provision = value
                    OnPropertyChanged("Provision")
                End If
            End Set
        End Property
        Private _provision As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Guid equality compares all sixteen bytes, so two values that differ in a single byte
        ''' count as a change.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property ActivityPlan As System.Nullable(Of System.Guid)
            Get
                Return _activityPlan
            End Get
            Set
                If Not Object.Equals(_activityPlan, value) Then
                    ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)    
                    _activityPlan = value
                    OnPropertyChanged("ActivityPlan")
                End If
            End Set
        End Property
        Private _activityPlan As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Nullable Integer: 0 and Nothing are different values for the guard, so assigning 0 over
        ''' Nothing is recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DayOfWeekNo As System.Nullable(Of System.Int32)
            Get
                Return _dayOfWeekNo
            End Get
            Set
                If Not Object.Equals(_dayOfWeekNo, value) Then
                    ChangeTracker.RecordOriginalValue("DayOfWeekNo", _dayOfWeekNo)    
                    _dayOfWeekNo = value
                    OnPropertyChanged("DayOfWeekNo")
                End If
            End Set
        End Property
        Private _dayOfWeekNo As System.Nullable(Of System.Int32)
    
        ''' <summary>
        ''' Inside this class the name DayOfWeek refers to this property, so code here that needs
        ''' the System.DayOfWeek enumeration must qualify it; nothing derives this string from
        ''' DayOfWeekNo or checks that the two agree.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DayOfWeek As System.String
            Get
                Return _dayOfWeek
            End Get
            Set
                If Not Object.Equals(_dayOfWeek, value) Then
                    ChangeTracker.RecordOriginalValue("DayOfWeek", _dayOfWeek)    
                    _dayOfWeek = value
                    OnPropertyChanged("DayOfWeek")
                End If
            End Set
        End Property
        Private _dayOfWeek As System.String
    
        ''' <summary>
        ''' No range is checked, so 8 or -1 is stored like any other Integer.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property OrgDayOfWeekNo As System.Nullable(Of System.Int32)
            Get
                Return _orgDayOfWeekNo
            End Get
            Set
                If Not Object.Equals(_orgDayOfWeekNo, value) Then
                    ChangeTracker.RecordOriginalValue("OrgDayOfWeekNo", _orgDayOfWeekNo)    
                    _orgDayOfWeekNo = value
                    OnPropertyChanged("OrgDayOfWeekNo")
                End If
            End Set
        End Property
        Private _orgDayOfWeekNo As System.Nullable(Of System.Int32)
    
        ''' <summary>
        ''' Unlike OrgDayOfWeekNo, this string is not in GetDataboundProperties.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property OrgDayOfWeek As System.String
            Get
                Return _orgDayOfWeek
            End Get
            Set
                If Not Object.Equals(_orgDayOfWeek, value) Then
                    ChangeTracker.RecordOriginalValue("OrgDayOfWeek", _orgDayOfWeek)    
                    _orgDayOfWeek = value
                    OnPropertyChanged("OrgDayOfWeek")
                End If
            End Set
        End Property
        Private _orgDayOfWeek As System.String
    
        ''' <summary>
        ''' The person members from Title on are set independently; no setter here builds a full
        ''' name or updates one of them from another.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Title As System.String
            Get
                Return _title
            End Get
            Set
                If Not Object.Equals(_title, value) Then
                    ChangeTracker.RecordOriginalValue("Title", _title)    
                    _title = value
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property
        Private _title As System.String
    
        ''' <summary>
        ''' No trimming is done before comparing, so "A " against "A" counts as a change and is
        ''' recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property FirstName As System.String
            Get
                Return _firstName
            End Get
            Set
                If Not Object.Equals(_firstName, value) Then
                    ChangeTracker.RecordOriginalValue("FirstName", _firstName)    
                    _firstName = value
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        Private _firstName As System.String
    
        ''' <summary>
        ''' Nothing and a string are different values for the guard, so assigning Nothing over a
        ''' stored middle name is recorded as a change.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property MiddleName As System.String
            Get
                Return _middleName
            End Get
            Set
                If Not Object.Equals(_middleName, value) Then
                    ChangeTracker.RecordOriginalValue("MiddleName", _middleName)    
                    _middleName = value
                    OnPropertyChanged("MiddleName")
                End If
            End Set
        End Property
        Private _middleName As System.String
    
        ''' <summary>
        ''' Each edit raises PropertyChanged for LastName alone; nothing here raises a combined
        ''' event for the name members.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property LastName As System.String
            Get
                Return _lastName
            End Get
            Set
                If Not Object.Equals(_lastName, value) Then
                    ChangeTracker.RecordOriginalValue("LastName", _lastName)    
                    _lastName = value
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        Private _lastName As System.String
    
        ''' <summary>
        ''' Stored apart from FirstName; nothing here falls back to FirstName when this is Nothing.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property KnownAs As System.String
            Get
                Return _knownAs
            End Get
            Set
                If Not Object.Equals(_knownAs, value) Then
                    ChangeTracker.RecordOriginalValue("KnownAs", _knownAs)    
                    _knownAs = value
                    OnPropertyChanged("KnownAs")
                End If
            End Set
        End Property
        Private _knownAs As System.String
    
        ''' <summary>
        ''' The format is not checked; any string, including one with no at sign, is stored as
        ''' given.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Email As System.String
            Get
                Return _email
            End Get
            Set
                If Not Object.Equals(_email, value) Then
                    ChangeTracker.RecordOriginalValue("Email", _email)    
                    _email = value
                    OnPropertyChanged("Email")
                End If
            End Set
        End Property
        Private _email As System.String
    
        ''' <summary>
        ''' Kept as text, so leading zeros and spaces survive; "01234" and "1234" are different
        ''' values for the guard.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property LandLine1 As System.String
            Get
                Return _landLine1
            End Get
            Set
                If Not Object.Equals(_landLine1, value) Then
                    ChangeTracker.RecordOriginalValue("LandLine1", _landLine1)    
                    _landLine1 = value
                    OnPropertyChanged("LandLine1")
                End If
            End Set
        End Property
        Private _landLine1 As System.String
    
        ''' <summary>
        ''' LandLine1 and LandLine2 are independent, so moving a number from one to the other is two
        ''' changes with two recorded originals and two events.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property LandLine2 As System.String
            Get
                Return _landLine2
            End Get
            Set
                If Not Object.Equals(_landLine2, value) Then
                    ChangeTracker.RecordOriginalValue("LandLine2", _landLine2)    
                    _landLine2 = value
                    OnPropertyChanged("LandLine2")
                End If
            End Set
        End Property
        Private _landLine2 As System.String
    
        ''' <summary>
        ''' Spacing counts in the comparison, so the same digits grouped differently are recorded as
        ''' a change.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Mobile1 As System.String
            Get
                Return _mobile1
            End Get
            Set
                If Not Object.Equals(_mobile1, value) Then
                    ChangeTracker.RecordOriginalValue("Mobile1", _mobile1)    
                    _mobile1 = value
                    OnPropertyChanged("Mobile1")
                End If
            End Set
        End Property
        Private _mobile1 As System.String
    
        <DataMemberAttribute()> _
        Public Property Mobile2 As System.String
            Get
                Return _mobile2
            End Get
            Set
                If Not Object.Equals(_mobile2, value) Then
                    ChangeTracker.RecordOriginalValue("Mobile2", _mobile2)    
                    _mobile2 = value
                    OnPropertyChanged("Mobile2")
                End If
            End Set
        End Property
        Private _mobile2 As System.String
    
        ''' <summary>
        ''' The address members from AddressLine1 to Country are plain strings with no shared
        ''' validation; each records and notifies on its own.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property AddressLine1 As System.String
            Get
                Return _addressLine1
            End Get
            Set
                If Not Object.Equals(_addressLine1, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine1", _addressLine1)    
                    _addressLine1 = value
                    OnPropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        Private _addressLine1 As System.String
    
        <DataMemberAttribute()> _
        Public Property AddressLine2 As System.String
            Get
                Return _addressLine2
            End Get
            Set
                If Not Object.Equals(_addressLine2, value) Then
                    ChangeTracker.RecordOriginalValue("AddressLine2", _addressLine2)    
                    _addressLine2 = value
                    OnPropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        Private _addressLine2 As System.String
    
        <DataMemberAttribute()> _
        Public Property Town As System.String
            Get
                Return _town
            End Get
            Set
                If Not Object.Equals(_town, value) Then
                    ChangeTracker.RecordOriginalValue("Town", _town)    
                    _town = value
                    OnPropertyChanged("Town")
                End If
            End Set
        End Property
        Private _town As System.String
    
        <DataMemberAttribute()> _
        Public Property County As System.String
            Get
                Return _county
            End Get
            Set
                If Not Object.Equals(_county, value) Then
                    ChangeTracker.RecordOriginalValue("County", _county)    
                    _county = value
                    OnPropertyChanged("County")
                End If
            End Set
        End Property
        Private _county As System.String
    
        ''' <summary>
        ''' No case or spacing is normalised, so two spellings of the same postcode that differ only
        ''' in case or spaces are recorded as a change.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property PostCode As System.String
            Get
                Return _postCode
            End Get
            Set
                If Not Object.Equals(_postCode, value) Then
                    ChangeTracker.RecordOriginalValue("PostCode", _postCode)    
                    _postCode = value
                    OnPropertyChanged("PostCode")
                End If
            End Set
        End Property
        Private _postCode As System.String
    
        <DataMemberAttribute()> _
        Public Property Country As System.String
            Get
                Return _country
            End Get
            Set
                If Not Object.Equals(_country, value) Then
                    ChangeTracker.RecordOriginalValue("Country", _country)    
                    _country = value
                    OnPropertyChanged("Country")
                End If
            End Set
        End Property
        Private _country As System.String
    
        <DataMemberAttribute()> _
        Public Property Position As System.String
            Get
                Return _position
            End Get
            Set
                If Not Object.Equals(_position, value) Then
                    ChangeTracker.RecordOriginalValue("Position", _position)    
                    _position = value
                    OnPropertyChanged("Position")
                End If
            End Set
        End Property
        Private _position As System.String
    
        ''' <summary>
        ''' Compared by ticks, so a date that carries a time of day differs from the same date at
        ''' midnight, and the change is recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DOB As System.Nullable(Of System.DateTime)
            Get
                Return _dOB
            End Get
            Set
                If Not Object.Equals(_dOB, value) Then
                    ChangeTracker.RecordOriginalValue("DOB", _dOB)    
                    _dOB = value
                    OnPropertyChanged("DOB")
                End If
            End Set
        End Property
        Private _dOB As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' A free string; no set of allowed values is enforced here.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Gender As System.String
            Get
                Return _gender
            End Get
            Set
                If Not Object.Equals(_gender, value) Then
                    ChangeTracker.RecordOriginalValue("Gender", _gender)    
                    _gender = value
                    OnPropertyChanged("Gender")
                End If
            End Set
        End Property
        Private _gender As System.String
    
        ''' <summary>
        ''' Not tied to the Area Guid; nothing here updates AreaDsc when Area changes, and the same
        ''' holds for DepartmentDsc and FacultyDsc.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property AreaDsc As System.String
            Get
                Return _areaDsc
            End Get
            Set
                If Not Object.Equals(_areaDsc, value) Then
                    ChangeTracker.RecordOriginalValue("AreaDsc", _areaDsc)    
                    _areaDsc = value
                    OnPropertyChanged("AreaDsc")
                End If
            End Set
        End Property
        Private _areaDsc As System.String
    
        <DataMemberAttribute()> _
        Public Property DepartmentDsc As System.String
            Get
                Return _departmentDsc
            End Get
            Set
                If Not Object.Equals(_departmentDsc, value) Then
                    ChangeTracker.RecordOriginalValue("DepartmentDsc", _departmentDsc)    
                    _departmentDsc = value
                    OnPropertyChanged("DepartmentDsc")
                End If
            End Set
        End Property
        Private _departmentDsc As System.String
    
        <DataMemberAttribute()> _
        Public Property FacultyDsc As System.String
            Get
                Return _facultyDsc
            End Get
            Set
                If Not Object.Equals(_facultyDsc, value) Then
                    ChangeTracker.RecordOriginalValue("FacultyDsc", _facultyDsc)    
                    _facultyDsc = value
                    OnPropertyChanged("FacultyDsc")
                End If
            End Set
        End Property
        Private _facultyDsc As System.String
    
        <DataMemberAttribute()> _
        Public Property DateStarted As System.Nullable(Of System.DateTime)
            Get
                Return _dateStarted
            End Get
            Set
                If Not Object.Equals(_dateStarted, value) Then
                    ChangeTracker.RecordOriginalValue("DateStarted", _dateStarted)    
                    _dateStarted = value
                    OnPropertyChanged("DateStarted")
                End If
            End Set
        End Property
        Private _dateStarted As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' No order is enforced between DateStarted and DateFinished, so a finish date earlier than
        ''' the start date is stored as given.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DateFinished As System.Nullable(Of System.DateTime)
            Get
                Return _dateFinished
            End Get
            Set
                If Not Object.Equals(_dateFinished, value) Then
                    ChangeTracker.RecordOriginalValue("DateFinished", _dateFinished)    
                    _dateFinished = value
                    OnPropertyChanged("DateFinished")
                End If
            End Set
        End Property
        Private _dateFinished As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' Stored as given; no format check is made before the guard.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property NINumber As System.String
            Get
                Return _nINumber
            End Get
            Set
                If Not Object.Equals(_nINumber, value) Then
                    ChangeTracker.RecordOriginalValue("NINumber", _nINumber)    
                    _nINumber = value
                    OnPropertyChanged("NINumber")
                End If
            End Set
        End Property
        Private _nINumber As System.String
    
        <DataMemberAttribute()> _
        Public Property PayReference As System.String
            Get
                Return _payReference
            End Get
            Set
                If Not Object.Equals(_payReference, value) Then
                    ChangeTracker.RecordOriginalValue("PayReference", _payReference)    
                    _payReference = value
                    OnPropertyChanged("PayReference")
                End If
            End Set
        End Property
        Private _payReference As System.String
    
        ''' <summary>
        ''' Any value in the Int16 range is accepted; nothing here restricts it to a set of known
        ''' codes.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property ContractBasis As System.Int16
            Get
                Return _contractBasis
            End Get
            Set
                If Not Object.Equals(_contractBasis, value) Then
                    ChangeTracker.RecordOriginalValue("ContractBasis", _contractBasis)    
                    _contractBasis = value
                    OnPropertyChanged("ContractBasis")
                End If
            End Set
        End Property
        Private _contractBasis As System.Int16
    
        ''' <summary>
        ''' A plain Boolean cannot be Nothing, so there is no third state; only a flip between True
        ''' and False passes the guard.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property QualifiedTeacher As System.Boolean
            Get
                Return _qualifiedTeacher
            End Get
            Set
                If Not Object.Equals(_qualifiedTeacher, value) Then
                    ChangeTracker.RecordOriginalValue("QualifiedTeacher", _qualifiedTeacher)    
                    _qualifiedTeacher = value
                    OnPropertyChanged("QualifiedTeacher")
                End If
            End Set
        End Property
        Private _qualifiedTeacher As System.Boolean
    
        <DataMemberAttribute()> _
        Public Property DfEENo As System.String
            Get
                Return _dfEENo
            End Get
            Set
                If Not Object.Equals(_dfEENo, value) Then
                    ChangeTracker.RecordOriginalValue("DfEENo", _dfEENo)    
                    _dfEENo = value
                    OnPropertyChanged("DfEENo")
                End If
            End Set
        End Property
        Private _dfEENo As System.String
    
        <DataMemberAttribute()> _
        Public Property TravelBase As System.String
            Get
                Return _travelBase
            End Get
            Set
                If Not Object.Equals(_travelBase, value) Then
                    ChangeTracker.RecordOriginalValue("TravelBase", _travelBase)    
                    _travelBase = value
                    OnPropertyChanged("TravelBase")
                End If
            End Set
        End Property
        Private _travelBase As System.String
    
        ''' <summary>
        ''' The pay code strings are separate members; nothing here checks that they differ from one
        ''' another or that any of them is set.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property StdPayCode As System.String
            Get
                Return _stdPayCode
            End Get
            Set
                If Not Object.Equals(_stdPayCode, value) Then
                    ChangeTracker.RecordOriginalValue("StdPayCode", _stdPayCode)    
                    _stdPayCode = value
                    OnPropertyChanged("StdPayCode")
                End If
            End Set
        End Property
        Private _stdPayCode As System.String
    
        <DataMemberAttribute()> _
        Public Property BackPayCode As System.String
            Get
                Return _backPayCode
            End Get
            Set
                If Not Object.Equals(_backPayCode, value) Then
                    ChangeTracker.RecordOriginalValue("BackPayCode", _backPayCode)    
                    _backPayCode = value
                    OnPropertyChanged("BackPayCode")
                End If
            End Set
        End Property
        Private _backPayCode As System.String
    
        <DataMemberAttribute()> _
        Public Property SickPayCode As System.String
            Get
                Return _sickPayCode
            End Get
            Set
                If Not Object.Equals(_sickPayCode, value) Then
                    ChangeTracker.RecordOriginalValue("SickPayCode", _sickPayCode)    
                    _sickPayCode = value
                    OnPropertyChanged("SickPayCode")
                End If
            End Set
        End Property
        Private _sickPayCode As System.String
    
        <DataMemberAttribute()> _
        Public Property ExpensesCode As System.String
            Get
                Return _expensesCode
            End Get
            Set
                If Not Object.Equals(_expensesCode, value) Then
                    ChangeTracker.RecordOriginalValue("ExpensesCode", _expensesCode)    
                    _expensesCode = value
                    OnPropertyChanged("ExpensesCode")
                End If
            End Set
        End Property
        Private _expensesCode As System.String
    
        ''' <summary>
        ''' Kept as a string, so leading zeros in the number survive storage and comparison.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property BankAccountNo As System.String
            Get
                Return _bankAccountNo
            End Get
            Set
                If Not Object.Equals(_bankAccountNo, value) Then
                    ChangeTracker.RecordOriginalValue("BankAccountNo", _bankAccountNo)    
                    _bankAccountNo = value
                    OnPropertyChanged("BankAccountNo")
                End If
            End Set
        End Property
        Private _bankAccountNo As System.String
    
        <DataMemberAttribute()> _
        Public Property BankAccountSortCode As System.String
            Get
                Return _bankAccountSortCode
            End Get
            Set
                If Not Object.Equals(_bankAccountSortCode, value) Then
                    ChangeTracker.RecordOriginalValue("BankAccountSortCode", _bankAccountSortCode)    
                    _bankAccountSortCode = value
                    OnPropertyChanged("BankAccountSortCode")
                End If
            End Set
        End Property
        Private _bankAccountSortCode As System.String
    
        <DataMemberAttribute()> _
        Public Property BankAccountName As System.String
            Get
                Return _bankAccountName
            End Get
            Set
                If Not Object.Equals(_bankAccountName, value) Then
                    ChangeTracker.RecordOriginalValue("BankAccountName", _bankAccountName)    
                    _bankAccountName = value
                    OnPropertyChanged("BankAccountName")
                End If
            End Set
        End Property
        Private _bankAccountName As System.String
    
        <DataMemberAttribute()> _
        Public Property FTE As System.Nullable(Of System.Single)
            Get
                Return _fTE
            End Get
            Set
                ' The boxed value is a Single, so the NaN and signed-zero rules of Single.Equals
                ' apply. Nothing is equal only to Nothing.
                If Not Object.Equals(_fTE, value) Then
                    ChangeTracker.RecordOriginalValue("FTE", _fTE)    
                    _fTE = value
                    OnPropertyChanged("FTE")
                End If
            End Set
        End Property
        Private _fTE As System.Nullable(Of System.Single)
    
        ''' <summary>
        ''' Not linked to FTE; changing FTE leaves FTEDate as it was, and the reverse holds too.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property FTEDate As System.Nullable(Of System.DateTime)
            Get
                Return _fTEDate
            End Get
            Set
                If Not Object.Equals(_fTEDate, value) Then
                    ChangeTracker.RecordOriginalValue("FTEDate", _fTEDate)    
                    _fTEDate = value
                    OnPropertyChanged("FTEDate")
                End If
            End Set
        End Property
        Private _fTEDate As System.Nullable(Of System.DateTime)
    
        <DataMemberAttribute()> _
        Public Property PayScaleDsc As System.String
            Get
                Return _payScaleDsc
            End Get
            Set
                If Not Object.Equals(_payScaleDsc, value) Then
                    ChangeTracker.RecordOriginalValue("PayScaleDsc", _payScaleDsc)    
                    _payScaleDsc = value
                    OnPropertyChanged("PayScaleDsc")
                End If
            End Set
        End Property
        Private _payScaleDsc As System.String
    
        <DataMemberAttribute()> _
        Public Property PayScalePoint As System.Nullable(Of System.Byte)
            Get
                Return _payScalePoint
            End Get
            Set
                ' Byte holds 0 to 255. Assigning 256 from an Integer throws OverflowException
                ' while overflow checking is on.
                If Not Object.Equals(_payScalePoint, value) Then
                    ChangeTracker.RecordOriginalValue("PayScalePoint", _payScalePoint)    
                    _payScalePoint = value
                    OnPropertyChanged("PayScalePoint")
                End If
            End Set
        End Property
        Private _payScalePoint As System.Nullable(Of System.Byte)
    
        <DataMemberAttribute()> _
        Public Property IsHourlyRate As System.Nullable(Of System.Boolean)
            Get
                Return _isHourlyRate
            End Get
            Set
                If Not Object.Equals(_isHourlyRate, value) Then
                    ChangeTracker.RecordOriginalValue("IsHourlyRate", _isHourlyRate)    
                    _isHourlyRate = value
                    OnPropertyChanged("IsHourlyRate")
                End If
            End Set
        End Property
        Private _isHourlyRate As System.Nullable(Of System.Boolean)
    
        ''' <summary>
        ''' Single cannot hold a value such as 0.1 exactly; the stored value is the nearest binary
        ''' fraction, and that is what the guard compares and what is recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property PayScaleAmt As System.Nullable(Of System.Single)
            Get
                Return _payScaleAmt
            End Get
            Set
                If Not Object.Equals(_payScaleAmt, value) Then
                    ChangeTracker.RecordOriginalValue("PayScaleAmt", _payScaleAmt)    
                    _payScaleAmt = value
                    OnPropertyChanged("PayScaleAmt")
                End If
            End Set
        End Property
        Private _payScaleAmt As System.Nullable(Of System.Single)
    
        ''' <summary>
        ''' Not the entity key: EntityKey returns TeacherContractLineDetail, so changing TeacherID
        ''' leaves the key unchanged.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property TeacherID As System.Guid
            Get
                Return _teacherID
            End Get
            Set
                If Not Object.Equals(_teacherID, value) Then
                    ChangeTracker.RecordOriginalValue("TeacherID", _teacherID)    
                    _teacherID = value
                    OnPropertyChanged("TeacherID")
                End If
            End Set
        End Property
        Private _teacherID As System.Guid
    
        ''' <summary>
        ''' Non-nullable Guids such as Area, Faculty and Department always hold some Guid and are
        ''' absent from GetDataboundProperties.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Area As System.Guid
            Get
                Return _area
            End Get
            Set
                If Not Object.Equals(_area, value) Then
                    ChangeTracker.RecordOriginalValue("Area", _area)    
                    _area = value
                    OnPropertyChanged("Area")
                End If
            End Set
        End Property
        Private _area As System.Guid
    
        <DataMemberAttribute()> _
        Public Property Faculty As System.Guid
            Get
                Return _faculty
            End Get
            Set
                If Not Object.Equals(_faculty, value) Then
                    ChangeTracker.RecordOriginalValue("Faculty", _faculty)    
                    _faculty = value
                    OnPropertyChanged("Faculty")
                End If
            End Set
        End Property
        Private _faculty As System.Guid
    
        <DataMemberAttribute()> _
        Public Property Department As System.Guid
            Get
                Return _department
            End Get
            Set
                If Not Object.Equals(_department, value) Then
                    ChangeTracker.RecordOriginalValue("Department", _department)    
                    _department = value
                    OnPropertyChanged("Department")
                End If
            End Set
        End Property
        Private _department As System.Guid
    
        ''' <summary>
        ''' Nullable, unlike TeacherContractLineDetail, so a row can carry its line detail key while
        ''' this is Nothing.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property TeacherContract As System.Nullable(Of System.Guid)
            Get
                Return _teacherContract
            End Get
            Set
                If Not Object.Equals(_teacherContract, value) Then
                    ChangeTracker.RecordOriginalValue("TeacherContract", _teacherContract)    
                    _teacherContract = value
                    OnPropertyChanged("TeacherContract")
                End If
            End Set
        End Property
        Private _teacherContract As System.Nullable(Of System.Guid)
    
        <DataMemberAttribute()> _
        Public Property LineManagerContactID As System.Nullable(Of System.Guid)
            Get
                Return _lineManagerContactID
            End Get
            Set
                If Not Object.Equals(_lineManagerContactID, value) Then
                    ChangeTracker.RecordOriginalValue("LineManagerContactID", _lineManagerContactID)    
                    _lineManagerContactID = value
                    OnPropertyChanged("LineManagerContactID")
                End If
            End Set
        End Property
        Private _lineManagerContactID As System.Nullable(Of System.Guid)
    
        ''' <summary>
        ''' Text kept separately from LineManagerContactID; assigning one leaves the other
        ''' untouched.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property LineManager As System.String
            Get
                Return _lineManager
            End Get
            Set
                If Not Object.Equals(_lineManager, value) Then
                    ChangeTracker.RecordOriginalValue("LineManager", _lineManager)    
                    _lineManager = value
                    OnPropertyChanged("LineManager")
                End If
            End Set
        End Property
        Private _lineManager As System.String
    
        <DataMemberAttribute()> _
        Public Property TeacherContractDsc As System.String
            Get
                Return _teacherContractDsc
            End Get
            Set
                If Not Object.Equals(_teacherContractDsc, value) Then
                    ChangeTracker.RecordOriginalValue("TeacherContractDsc", _teacherContractDsc)    
                    _teacherContractDsc = value
                    OnPropertyChanged("TeacherContractDsc")
                End If
            End Set
        End Property
        Private _teacherContractDsc As System.String
    
        ''' <summary>
        ''' Plain Boolean, False on a new instance, so the first assignment of True is the first one
        ''' recorded.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property AllowLiveAccess As System.Boolean
            Get
                Return _allowLiveAccess
            End Get
            Set
                If Not Object.Equals(_allowLiveAccess, value) Then
                    ChangeTracker.RecordOriginalValue("AllowLiveAccess", _allowLiveAccess)    
                    _allowLiveAccess = value
                    OnPropertyChanged("AllowLiveAccess")
                End If
            End Set
        End Property
        Private _allowLiveAccess As System.Boolean
    
        ''' <summary>
        ''' The two login members each keep their own original, so updating both raises two events,
        ''' in the order the assignments are made.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property LastLoginDateWeb As System.Nullable(Of System.DateTime)
            Get
                Return _lastLoginDateWeb
            End Get
            Set
                If Not Object.Equals(_lastLoginDateWeb, value) Then
                    ChangeTracker.RecordOriginalValue("LastLoginDateWeb", _lastLoginDateWeb)    
                    _lastLoginDateWeb = value
                    OnPropertyChanged("LastLoginDateWeb")
                End If
            End Set
        End Property
        Private _lastLoginDateWeb As System.Nullable(Of System.DateTime)
    
        <DataMemberAttribute()> _
        Public Property LastLoginDateMobile As System.Nullable(Of System.DateTime)
            Get
                Return _lastLoginDateMobile
            End Get
            Set
                If Not Object.Equals(_lastLoginDateMobile, value) Then
                    ChangeTracker.RecordOriginalValue("LastLoginDateMobile", _lastLoginDateMobile)    
                    _lastLoginDateMobile = value
                    OnPropertyChanged("LastLoginDateMobile")
                End If
            End Set
        End Property
        Private _lastLoginDateMobile As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' Setting this does not move ChangeTracker.State to Deleted; it goes through
        ''' OnPropertyChanged like any other member and can only make the tracker Modified.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property Archive As System.Boolean
            Get
                Return _archive
            End Get
            Set
                If Not Object.Equals(_archive, value) Then
                    ChangeTracker.RecordOriginalValue("Archive", _archive)    
                    _archive = value
                    OnPropertyChanged("Archive")
                End If
            End Set
        End Property
        Private _archive As System.Boolean
    
        <DataMemberAttribute()> _
        Public Property DBSCheck As System.Nullable(Of System.DateTime)
            Get
                Return _dBSCheck
            End Get
            Set
                If Not Object.Equals(_dBSCheck, value) Then
                    ChangeTracker.RecordOriginalValue("DBSCheck", _dBSCheck)    
                    _dBSCheck = value
                    OnPropertyChanged("DBSCheck")
                End If
            End Set
        End Property
        Private _dBSCheck As System.Nullable(Of System.DateTime)
    
        ''' <summary>
        ''' No order is enforced between DBSCheckSubmit and DBSCheck; each date is stored as given.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DBSCheckSubmit As System.Nullable(Of System.DateTime)
            Get
                Return _dBSCheckSubmit
            End Get
            Set
                If Not Object.Equals(_dBSCheckSubmit, value) Then
                    ChangeTracker.RecordOriginalValue("DBSCheckSubmit", _dBSCheckSubmit)    
                    _dBSCheckSubmit = value
                    OnPropertyChanged("DBSCheckSubmit")
                End If
            End Set
        End Property
        Private _dBSCheckSubmit As System.Nullable(Of System.DateTime)
    
        <DataMemberAttribute()> _
        Public Property DBSCheckRef As System.String
            Get
                Return _dBSCheckRef
            End Get
            Set
                If Not Object.Equals(_dBSCheckRef, value) Then
                    ChangeTracker.RecordOriginalValue("DBSCheckRef", _dBSCheckRef)    
                    _dBSCheckRef = value
                    OnPropertyChanged("DBSCheckRef")
                End If
            End Set
        End Property
        Private _dBSCheckRef As System.String
    
        ''' <summary>
        ''' A non-nullable Guid that is neither in GetDataboundProperties nor the entity key.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property DiaryUserId As System.Guid
            Get
                Return _diaryUserId
            End Get
            Set
                If Not Object.Equals(_diaryUserId, value) Then
                    ChangeTracker.RecordOriginalValue("DiaryUserId", _diaryUserId)    
                    _diaryUserId = value
                    OnPropertyChanged("DiaryUserId")
                End If
            End Set
        End Property
        Private _diaryUserId As System.Guid
    
        ''' <summary>
        ''' The record's identity is TeacherContractLineDetail. Assigning a new value to that
        ''' property changes the key that callers get back from here.
        ''' </summary>
        Public Function EntityKey() As System.Guid Implements IObjectWithChangeTracker.EntityKey
            ' A row read from a stream that lacks TeacherContractLineDetail returns the field's
            ' default here, because its setter was never called.
            Return _teacherContractLineDetail
        End Function
    
        Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
            Return ""
        End Function
    
        ''' <summary>
        ''' Returns a new list on each call, so callers may change it without affecting later calls.
        ''' The names are plain strings that must match property names exactly. The list covers only
        ''' some properties; for example, DBSCheckRef and DayOfWeek are not in it. A new or renamed
        ''' property has to be added here by hand to appear.
        ''' </summary>
        Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
            ' A fresh list is filled in a fixed order, and the names come out in the order of the
            ' Add calls below.
            Dim iResult As New List(Of String)
    
            ' All 28 Nullable members of the class are listed, together with seven strings: the
            ' six descriptions ending in Dsc and LineManager. No non-nullable Guid, DateTime,
            ' Int16, Single or Boolean member appears.
            iResult.Add("DiaryUserTaskResult")
            iResult.Add("PayAuthorizedBy")
            iResult.Add("PayAuthorizedDate")
            iResult.Add("PayClaimProcessed")
            iResult.Add("DiaryUserTaskResultDsc")
            iResult.Add("DiaryUserPayTeacher")
            iResult.Add("DiaryUserMakeupRequired")
            iResult.Add("VenueRoom")
            iResult.Add("VenueRoomDsc")
            iResult.Add("OrgVenueRoom")
            iResult.Add("OrgVenueRoomDsc")
            iResult.Add("DiaryVenueTaskResult")
            iResult.Add("DiaryVenueTaskResultDsc")
            iResult.Add("Schedule")
            iResult.Add("Provision")
            iResult.Add("ActivityPlan")
            iResult.Add("DayOfWeekNo")
            iResult.Add("OrgDayOfWeekNo")
            iResult.Add("DOB")
            iResult.Add("DateStarted")
            iResult.Add("DateFinished")
            iResult.Add("FTE")
            iResult.Add("FTEDate")
            iResult.Add("PayScaleDsc")
            iResult.Add("PayScalePoint")
            iResult.Add("IsHourlyRate")
            iResult.Add("PayScaleAmt")
            iResult.Add("TeacherContract")
            iResult.Add("LineManagerContactID")
            iResult.Add("LineManager")
            iResult.Add("TeacherContractDsc")
            iResult.Add("LastLoginDateWeb")
            iResult.Add("LastLoginDateMobile")
            iResult.Add("DBSCheck")
            iResult.Add("DBSCheckSubmit")

            ' No name is added twice, so each of the 35 names appears exactly once in the result.
            Return iResult
        End Function
    
        Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType
            ' ToLower throws NullReferenceException if ForeignKeyPropertyName is Nothing, so
            ' callers must pass a name. It uses the current culture's casing rules.
            Dim iRelationshipName As String = ForeignKeyPropertyName.ToLower
    
            ' The result does not depend on the name: any name other than Nothing yields Nothing.
            Return Nothing
        End Function

        Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName
            Return ""
        End Function
    
        Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection
            ' Passing Nothing throws NullReferenceException here, before False is returned.
            Dim iType As Type = Entity.GetType
    
            ' For any entity other than Nothing the call returns False and leaves this object and
            ' its tracker unchanged.
            Return False
        End Function
    
        Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
            ' Passing Nothing throws NullReferenceException here, before False is returned.
            Dim iType As Type = Entity.GetType
    
            ' Returns False without reading ChangeTracker, so the row's state is the same after
            ' the call as before.
            Return False
        End Function
    
        ''' <summary>
        ''' Makes a deep copy by writing this object to memory and reading it back. Only DataMember
        ''' properties are copied, ChangeTracker among them, so the copy keeps the tracked state.
        ''' PropertyChanged subscribers are not carried over. The copy is built without running a
        ''' constructor. Its properties are assigned through their setters, in alphabetical order by
        ''' member name unless an Order is given. OnDeserializingMethod and OnDeserializedMethod
        ''' also run on the copy, so it comes out with tracking enabled.
        ''' </summary>
        Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
            ' The serializer is built for vwTeacherSession only. Cloning an instance of a derived
            ' type needs that type registered as a known type, or WriteObject throws
            ' SerializationException.
            Dim iSerializer As New DataContractSerializer(GetType(vwTeacherSession))
    
            ' Using disposes the stream even if WriteObject or ReadObject throws.
            Using iStream As New IO.MemoryStream()
                ' Writing reads ChangeTracker through its getter, so cloning an instance that had
                ' no tracker yet gives the source instance one as well.
                iSerializer.WriteObject(iStream, Me)
    
                ' WriteObject leaves the position at the end of the stream. Without rewinding,
                ' ReadObject would start at the end and fail.
                iStream.Position = 0
                ' ReadObject returns the same runtime type that was written, so the cast matches
                ' the serializer's root type.
                Return DirectCast(iSerializer.ReadObject(iStream), vwTeacherSession)
            End Using
        End Function
    
        #End Region
    
        #Region "INotifyPropertyChanged Members"
    
        ''' <summary>
        ''' Called by every data setter, and only after a value has really changed.
        ''' </summary>
        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
    
            ' Added and Deleted are kept as they are, so editing a new or deleted record does not
            ' turn it into Modified. Every other state becomes Modified on the first change.
            If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
                ' No line in this class sets State back from Modified, so assigning a new value
                ' and then the old value again still leaves the record Modified.
                ChangeTracker.State = ObjectState.Modified
            End If
    
            ' The event is raised after the state is updated, so handlers already see Modified.
            ' RaiseEvent does nothing when there are no subscribers.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' Raises the event without touching ChangeTracker.State, unlike OnPropertyChanged.
        ''' </summary>
        Protected Overridable Sub OnNavigationPropertyChanged(ByVal propertyName As String)
            ' The event arguments carry only the name passed in; nothing checks that a property
            ' with that name exists.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    
        ''' <summary>
        ''' The event is Private, so outside code can subscribe only through the
        ''' INotifyPropertyChanged interface.
        ''' </summary>
        Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
        #End Region
    
        #Region "ChangeTracking"

        ''' <summary>
        ''' The getter never returns Nothing, because it creates a tracker on first access. Since
        ''' this is a DataMember, the tracker and the states and original values it holds travel
        ''' with the record.
        ''' </summary>
        <DataMemberAttribute()> _
        Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker
            Get
                ' The decision reads the field, not the property, so once Nothing has been
                ' assigned through the setter the next read lands here and builds a new tracker.
                If _changeTracker Is Nothing Then
                    ' A new tracker starts with whatever state and settings ObjectChangeTracker's
                    ' constructor gives it; tracking for deserialized rows is switched on by
                    ' OnDeserializedMethod, not here.
                    _changeTracker = New ObjectChangeTracker()
                    ' The handler is attached when the tracker is created, so a later change to
                    ' Deleted reaches this object.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                ' Every data setter gets its tracker through this getter, so after the tracker has
                ' been cleared, the next real change to any property puts a new one in place.
                Return _changeTracker
            End Get
            Set
                ' The handler is detached from the old tracker first. Otherwise the old tracker
                ' would still call back into this object, and reassigning the same tracker would
                ' subscribe twice.
                If Not _changeTracker Is Nothing Then
                    ' AddressOf on the same method and instance gives an equal delegate, so this
                    ' removes the handler that was added earlier.
                    RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
                ' From here on, setters record into the new tracker; the state and originals held
                ' by the old tracker are not carried over to it.
                _changeTracker = value
                ' Nothing may be assigned. No handler is attached then, and the next Get creates
                ' and wires a fresh tracker.
                If Not _changeTracker Is Nothing Then
                    ' During reading, the tracker from the stream arrives through this setter; if
                    ' a member that sorts before ChangeTracker, such as ActivityPlan, already made
                    ' a tracker through the getter, that tracker is unwired and replaced here.
                    AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
                End If
            End Set
        End Property
        ''' <summary>
        ''' NonSerialized affects only field-based serializers such as BinaryFormatter. A copy made
        ''' that way has no tracker until the getter creates a new one. DataContractSerializer still
        ''' carries the tracker through the ChangeTracker property.
        ''' </summary>
        <NonSerialized()> _
        Private _changeTracker As ObjectChangeTracker
    
        ''' <summary>
        ''' Raised by the tracker before the state changes. Navigation properties are cleared only
        ''' on a move to Deleted.
        ''' </summary>
        Private Sub HandleObjectStateChanging(ByVal sender As Object, ByVal e As ObjectStateChangingEventArgs)
            ' The test reads e.NewState, the state being entered, and ignores sender; a move to
            ' Added or Modified passes through with no action here.
            If e.NewState = ObjectState.Deleted Then
                ClearNavigationProperties()
            End If
        End Sub
    
        #End Region
    
        #Region "Deserialization Notification"
    
        ''' <summary>
        ''' False on a new instance; no data setter reads this flag, so setters still record and
        ''' notify while it is True.
        ''' </summary>
        Private _isDeserializing As Boolean
        ''' <summary>
        ''' Only the two deserialization callbacks set this flag. Derived classes can read it but
        ''' not set it.
        ''' </summary>
        Protected Property IsDeserializing() As Boolean
            Get
                Return _isDeserializing
            End Get
            Private Set(ByVal value As Boolean)
                _isDeserializing = value
            End Set
        End Property
    
        ''' <summary>
        ''' Runs before any member is read from the stream, so the flag is True while the setters
        ''' fill the object.
        ''' </summary>
        <OnDeserializing()> _
        Public Sub OnDeserializingMethod(ByVal context As StreamingContext)
            ' Set through the Private setter, which only code in this class can reach.
            Me.IsDeserializing = True
        End Sub
    
        ''' <summary>
        ''' Runs after every member has been assigned, including ChangeTracker, so it acts on the
        ''' tracker that came from the stream.
        ''' </summary>
        <OnDeserialized()> _
        Public Sub OnDeserializedMethod(ByVal context As StreamingContext)
            ' Cleared before tracking is turned on, so code in a derived class that reads
            ' IsDeserializing already sees False by the time tracking starts.
            Me.IsDeserializing = False
            ' Tracking is switched on last, after all members are loaded. If the stream carried no
            ' tracker, the getter creates one here, so this line never acts on Nothing.
            Me.ChangeTracker.ChangeTrackingEnabled = True
        End Sub
    
        ''' <summary>
        ''' Called when the tracker moves to Deleted. It has no body in this class, and derived
        ''' classes can override it to drop related objects.
        ''' </summary>
        Protected Overridable Sub ClearNavigationProperties()
    
        End Sub
    
        #End Region
    
    End Class
End Namespace
