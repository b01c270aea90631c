' Holds one row of a lesson view as a serializable, change-tracked entity whose identity is its
' ActivityPlan value. Each value property's setter compares the incoming value with the stored
' one. Only when they differ does it hand the old value to the ObjectChangeTracker, store the new
' one and call OnPropertyChanged, which marks the tracker Modified unless it is Added or Deleted
' and then raises PropertyChanged. The tracker is created on first access, and the entity
' subscribes to its state-changing event so that a move to Deleted calls
' ClearNavigationProperties. Clone and any DataContract round trip carry the tracker along as a
' data member, and the OnDeserialized callback switches tracking back on for the rebuilt copy.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel

Imports System.Runtime.Serialization

Namespace Models
''' <summary>
''' IsReference makes the DataContractSerializer write each object once with an id and point back to
''' it afterwards, so shared or cyclic references survive a round trip, including the one inside
''' Clone. Serializable lets formatter-based serialization handle the class too, which is why the
''' tracker's backing field further down carries NonSerialized.
''' </summary>
<DataContract(IsReference:=True)>
<Serializable()>
Public Class vwLesson
    Implements IObjectWithChangeTracker
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Builds nothing; the change tracker appears on the first read of ChangeTracker instead.
    ''' DataContract deserialization creates instances without running constructors, so work placed
    ''' here would not run for deserialized or cloned copies.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Uses ActivityPlan as the identity, so two rows with the same ActivityPlan report the same
    ''' key, and reassigning ActivityPlan changes the key of an entity that callers may already
    ''' hold.
    ''' </summary>
    Public Function EntityKey() As Guid Implements IObjectWithChangeTracker.EntityKey
        Return Me.ActivityPlan
    End Function

    ''' <summary>
    ''' Returns a fixed value built from no property, so every instance yields the same record key;
    ''' EntityKey is the member that differs from row to row.
    ''' </summary>
    Public Function GetRecordKey() As String Implements IObjectWithChangeTracker.GetRecordKey
        Return ""
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so a caller may change the result without affecting later
    ''' calls. It names 44 of the 59 value properties. A property left out here still serializes and
    ''' still records changes in its setter; it is only missing from this list. The entries are
    ''' plain strings, so renaming a property does not update them.
    ''' </summary>
    Public Function GetDataboundProperties() As List(Of String) Implements IObjectWithChangeTracker.GetDataboundProperties
        Dim MyList As New System.Collections.Generic.List(Of String)
        MyList.Add("VenueContactDsc")
        MyList.Add("VenueContactID")
        MyList.Add("CustomerContactID")
        MyList.Add("CustomerContactDsc")
        MyList.Add("ContactCategory")
        MyList.Add("ActivityTypeDsc")
        MyList.Add("ChargeBasis")
        MyList.Add("ActivityPlanEndDate")
        MyList.Add("GroupID")
        MyList.Add("GroupName")
        MyList.Add("ActivityRate")
        MyList.Add("ActivityRateDsc")
        MyList.Add("ProvisionType")
        MyList.Add("ProvisionTypeDsc")
        MyList.Add("ProvisionPeriod")
        MyList.Add("ProvisionPeriodDsc")
        MyList.Add("ProvisionPeriodYear")
        MyList.Add("ProvisionPeriodNo")
        MyList.Add("Provision")
        MyList.Add("ProvisionStartDate")
        MyList.Add("ProvisionEndDate")
        MyList.Add("DiscountPercentage")
        MyList.Add("VenueRoom")
        MyList.Add("Schedule")
        MyList.Add("ScheduleCreateDateTime")
        MyList.Add("Teacher_s_")
        MyList.Add("FirstLessonTime")
        MyList.Add("FirstLessonDay")
        MyList.Add("FirstLessonDayDsc")
        MyList.Add("Duration")
        MyList.Add("NoOfSessions")
        MyList.Add("ProvisionPeriodFromDate")
        MyList.Add("ProvisionPeriodToDate")
        MyList.Add("ProvisionPeriodType")
        MyList.Add("VenueRoomDsc")
        MyList.Add("ProvisionStatus")
        MyList.Add("FirstSession")
        MyList.Add("FirstSessionDateTime")
        MyList.Add("FirstSessionDuration")
        MyList.Add("ProvisionPupilCount")
        MyList.Add("CourseDsc")
        MyList.Add("CourseShortDsc")
        MyList.Add("ModuleDsc")
        MyList.Add("ModuleShortDsc")

        Return MyList
    End Function

    Public Function GetParentEntityType(ForeignKeyPropertyName As String) As Type Implements IObjectWithChangeTracker.GetParentEntityType

        ' ToLower runs on the argument first, so passing Nothing throws NullReferenceException;
        ' for any other name the lowered text is not consulted and Nothing is returned, so no
        ' property here resolves to a parent type.
        Dim PropertyName = ForeignKeyPropertyName.ToLower

        Return Nothing
    End Function

    Public Function PluralEntityName() As String Implements IObjectWithChangeTracker.PluralEntityName

        ' Returns the same text as the class name, with no plural form applied.
        Return "vwLesson"

    End Function

    Public Function AddEntityToCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.AddEntityToCollection

        ' Entity.GetType runs first, so a Nothing argument throws NullReferenceException instead
        ' of returning False; any real entity gets False, as this class declares no child
        ' collections to add it to.
        Dim TypeOfEntity = Entity.GetType

        Return False
    End Function

    Public Function RemoveEntityFromCollection(Entity As IObjectWithChangeTracker) As Boolean Implements IObjectWithChangeTracker.RemoveEntityFromCollection
        ' Mirrors AddEntityToCollection: Nothing throws at GetType, and any other entity gets
        ' False because nothing is removed.
        Dim TypeOfEntity = Entity.GetType

        Return False
    End Function

    ''' <summary>
    ''' Deep-copies by writing this object to a MemoryStream with DataContractSerializer and reading
    ''' it straight back. Every DataMember, the ChangeTracker included, lands in a separate
    ''' instance. PropertyChanged subscribers are not part of the data contract, so the copy starts
    ''' with none, and its OnDeserialized callback turns change tracking on.
    ''' </summary>
    Public Function Clone() As IObjectWithChangeTracker Implements IObjectWithChangeTracker.Clone
        Dim cloneObj As vwLesson
        Dim dcs = New DataContractSerializer(GetType(vwLesson))
        Using ms As New System.IO.MemoryStream()
            dcs.WriteObject(ms, Me)
            ' Rewinds to the start of the written data; without this ReadObject would begin at the
            ' end of the stream and fail.
            ms.Position = 0
            ' ReadObject returns Object, so the result is cast back to the concrete type before it
            ' is returned.
            cloneObj = CType(dcs.ReadObject(ms), vwLesson)
        End Using
        Return cloneObj
    End Function

    ''' <summary>
    ''' First of the value properties; every one below follows the same compare, record, store,
    ''' notify sequence, so a change to that sequence belongs in each of them.
    ''' </summary>
    <DataMember()>
    Public Property VenueContactDsc As String
        Get
            Return _venueContactDsc
        End Get
        Set(value As String)
            ' Object.Equals boxes both sides and compares by value, so assigning the current text
            ' again does nothing: no original is recorded, the state stays as it is and no event
            ' fires. Example: going from Nothing to "Hall" records Nothing as the original, stores
            ' "Hall" and raises PropertyChanged; assigning "Hall" a second time stops at this
            ' test.
            If Not Object.Equals(_venueContactDsc, value) Then
                ' The old value is recorded before the field is overwritten; doing it after would
                ' record the new value as the original. Reading ChangeTracker here also creates
                ' the tracker if none exists yet.
                ChangeTracker.RecordOriginalValue("VenueContactDsc", _venueContactDsc)
                _venueContactDsc = value
                OnPropertyChanged("VenueContactDsc")
            End If
        End Set
    End Property
    Private _venueContactDsc As String

    <DataMember()>
    Public Property VenueContactID As Nullable(Of Guid)
        Get
            Return _venueContactID
        End Get
        Set(value As Nullable(Of Guid))
            ' A Nullable with no value boxes to Nothing, so an empty ID and Nothing compare equal.
            ' Going from no value to a Guid compares Nothing with a boxed Guid, which is unequal,
            ' so that change is recorded.
            If Not Object.Equals(_venueContactID, value) Then
                ChangeTracker.RecordOriginalValue("VenueContactID", _venueContactID)
                _venueContactID = value
                OnPropertyChanged("VenueContactID")
            End If
        End Set
    End Property
    Private _venueContactID As Nullable(Of Guid)

    <DataMember()>
    Public Property CustomerContactID As Nullable(Of Guid)
        Get
            Return _customerContactID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_customerContactID, value) Then
                ChangeTracker.RecordOriginalValue("CustomerContactID", _customerContactID)
                _customerContactID = value
                OnPropertyChanged("CustomerContactID")
            End If
        End Set
    End Property
    Private _customerContactID As Nullable(Of Guid)

    <DataMember()>
    Public Property CustomerContactDsc As String
        Get
            Return _customerContactDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_customerContactDsc, value) Then
                ChangeTracker.RecordOriginalValue("CustomerContactDsc", _customerContactDsc)
                _customerContactDsc = value
                OnPropertyChanged("CustomerContactDsc")
            End If
        End Set
    End Property
    Private _customerContactDsc As String

    <DataMember()>
    Public Property ContactCategory As Nullable(Of Integer)
        Get
            Return _contactCategory
        End Get
        Set(value As Nullable(Of Integer))
            If Not Object.Equals(_contactCategory, value) Then
                ChangeTracker.RecordOriginalValue("ContactCategory", _contactCategory)
                _contactCategory = value
                OnPropertyChanged("ContactCategory")
            End If
        End Set
    End Property
    Private _contactCategory As Nullable(Of Integer)

    <DataMember()>
    Public Property ActivityTypeDsc As String
        Get
            Return _activityTypeDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityTypeDsc", _activityTypeDsc)
                _activityTypeDsc = value
                OnPropertyChanged("ActivityTypeDsc")
            End If
        End Set
    End Property
    Private _activityTypeDsc As String

    <DataMember()>
    Public Property ChargeBasis As String
        Get
            Return _chargeBasis
        End Get
        Set(value As String)
            If Not Object.Equals(_chargeBasis, value) Then
                ChangeTracker.RecordOriginalValue("ChargeBasis", _chargeBasis)
                _chargeBasis = value
                OnPropertyChanged("ChargeBasis")
            End If
        End Set
    End Property
    Private _chargeBasis As String

    ''' <summary>
    ''' EntityKey returns this value. Unlike most IDs here it is a non-nullable Guid, and it is not
    ''' in the GetDataboundProperties list, yet setting it still records the old key and marks the
    ''' entity Modified like any other property.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlan As Guid
        Get
            Return _activityPlan
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activityPlan, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlan", _activityPlan)
                _activityPlan = value
                OnPropertyChanged("ActivityPlan")
            End If
        End Set
    End Property
    Private _activityPlan As Guid

    <DataMember()>
    Public Property ActivityPlanDsc As String
        Get
            Return _activityPlanDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityPlanDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlanDsc", _activityPlanDsc)
                _activityPlanDsc = value
                OnPropertyChanged("ActivityPlanDsc")
            End If
        End Set
    End Property
    Private _activityPlanDsc As String

    ''' <summary>
    ''' A non-nullable DateTime, so an unset start date reads as DateTime.MinValue rather than
    ''' Nothing, while ActivityPlanEndDate below can be empty.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlanStartDate As DateTime
        Get
            Return _activityPlanStartDate
        End Get
        Set(value As DateTime)
            If Not Object.Equals(_activityPlanStartDate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlanStartDate", _activityPlanStartDate)
                _activityPlanStartDate = value
                OnPropertyChanged("ActivityPlanStartDate")
            End If
        End Set
    End Property
    Private _activityPlanStartDate As DateTime

    <DataMember()>
    Public Property ActivityPlanEndDate As Nullable(Of DateTime)
        Get
            Return _activityPlanEndDate
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_activityPlanEndDate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlanEndDate", _activityPlanEndDate)
                _activityPlanEndDate = value
                OnPropertyChanged("ActivityPlanEndDate")
            End If
        End Set
    End Property
    Private _activityPlanEndDate As Nullable(Of DateTime)

    <DataMember()>
    Public Property GroupID As Nullable(Of Guid)
        Get
            Return _groupID
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_groupID, value) Then
                ChangeTracker.RecordOriginalValue("GroupID", _groupID)
                _groupID = value
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property
    Private _groupID As Nullable(Of Guid)

    <DataMember()>
    Public Property GroupName As String
        Get
            Return _groupName
        End Get
        Set(value As String)
            If Not Object.Equals(_groupName, value) Then
                ChangeTracker.RecordOriginalValue("GroupName", _groupName)
                _groupName = value
                OnPropertyChanged("GroupName")
            End If
        End Set
    End Property
    Private _groupName As String

    ''' <summary>
    ''' Boolean starting at False; two boxed Booleans compare by value, so setting False on a fresh
    ''' instance records nothing and leaves the state alone. Not in the GetDataboundProperties list.
    ''' </summary>
    <DataMember()>
    Public Property Allowance As Boolean
        Get
            Return _allowance
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_allowance, value) Then
                ChangeTracker.RecordOriginalValue("Allowance", _allowance)
                _allowance = value
                OnPropertyChanged("Allowance")
            End If
        End Set
    End Property
    Private _allowance As Boolean

    ''' <summary>
    ''' Not in the GetDataboundProperties list, though its setter tracks and notifies like the
    ''' listed ones.
    ''' </summary>
    <DataMember()>
    Public Property AutoDiarise As Boolean
        Get
            Return _autoDiarise
        End Get
        Set(value As Boolean)
            If Not Object.Equals(_autoDiarise, value) Then
                ChangeTracker.RecordOriginalValue("AutoDiarise", _autoDiarise)
                _autoDiarise = value
                OnPropertyChanged("AutoDiarise")
            End If
        End Set
    End Property
    Private _autoDiarise As Boolean

    <DataMember()>
    Public Property Frequency As String
        Get
            Return _frequency
        End Get
        Set(value As String)
            If Not Object.Equals(_frequency, value) Then
                ChangeTracker.RecordOriginalValue("Frequency", _frequency)
                _frequency = value
                OnPropertyChanged("Frequency")
            End If
        End Set
    End Property
    Private _frequency As String

    ''' <summary>
    ''' Non-nullable Guid, so it always holds a value (the type's default until assigned) and can
    ''' never be compared as Nothing. Not in the GetDataboundProperties list.
    ''' </summary>
    <DataMember()>
    Public Property Activity As Guid
        Get
            Return _activity
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activity, value) Then
                ChangeTracker.RecordOriginalValue("Activity", _activity)
                _activity = value
                OnPropertyChanged("Activity")
            End If
        End Set
    End Property
    Private _activity As Guid

    <DataMember()>
    Public Property ActivityRate As Nullable(Of Guid)
        Get
            Return _activityRate
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_activityRate, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRate", _activityRate)
                _activityRate = value
                OnPropertyChanged("ActivityRate")
            End If
        End Set
    End Property
    Private _activityRate As Nullable(Of Guid)

    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return _activityRateDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityRateDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityRateDsc", _activityRateDsc)
                _activityRateDsc = value
                OnPropertyChanged("ActivityRateDsc")
            End If
        End Set
    End Property
    Private _activityRateDsc As String

    <DataMember()>
    Public Property ProvisionType As Nullable(Of Guid)
        Get
            Return _provisionType
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_provisionType, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionType", _provisionType)
                _provisionType = value
                OnPropertyChanged("ProvisionType")
            End If
        End Set
    End Property
    Private _provisionType As Nullable(Of Guid)

    <DataMember()>
    Public Property ProvisionTypeDsc As String
        Get
            Return _provisionTypeDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_provisionTypeDsc, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionTypeDsc", _provisionTypeDsc)
                _provisionTypeDsc = value
                OnPropertyChanged("ProvisionTypeDsc")
            End If
        End Set
    End Property
    Private _provisionTypeDsc As String

    <DataMember()>
    Public Property ProvisionPeriod As Nullable(Of Guid)
        Get
            Return _provisionPeriod
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_provisionPeriod, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriod", _provisionPeriod)
                _provisionPeriod = value
                OnPropertyChanged("ProvisionPeriod")
            End If
        End Set
    End Property
    Private _provisionPeriod As Nullable(Of Guid)

    <DataMember()>
    Public Property ProvisionPeriodDsc As String
        Get
            Return _provisionPeriodDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_provisionPeriodDsc, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodDsc", _provisionPeriodDsc)
                _provisionPeriodDsc = value
                OnPropertyChanged("ProvisionPeriodDsc")
            End If
        End Set
    End Property
    Private _provisionPeriodDsc As String

    ''' <summary>
    ''' Held as a Short, so only years from -32768 to 32767 fit; a larger number cannot be stored
    ''' here.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionPeriodYear As Nullable(Of Short)
        Get
            Return _provisionPeriodYear
        End Get
        Set(value As Nullable(Of Short))
            If Not Object.Equals(_provisionPeriodYear, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodYear", _provisionPeriodYear)
                _provisionPeriodYear = value
                OnPropertyChanged("ProvisionPeriodYear")
            End If
        End Set
    End Property
    Private _provisionPeriodYear As Nullable(Of Short)

    ''' <summary>
    ''' Held as a Byte, so it ranges from 0 to 255 when it has a value.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionPeriodNo As Nullable(Of Byte)
        Get
            Return _provisionPeriodNo
        End Get
        Set(value As Nullable(Of Byte))
            If Not Object.Equals(_provisionPeriodNo, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodNo", _provisionPeriodNo)
                _provisionPeriodNo = value
                OnPropertyChanged("ProvisionPeriodNo")
            End If
        End Set
    End Property
    Private _provisionPeriodNo As Nullable(Of Byte)

    <DataMember()>
    Public Property Provision As Nullable(Of Guid)
        Get
            Return _provision
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_provision, value) Then
                ChangeTracker.RecordOriginalValue("Provision", _provision)
                _provision = value
                OnPropertyChanged("Provision")
            End If
        End Set
    End Property
    Private _provision As Nullable(Of Guid)

    <DataMember()>
    Public Property ProvisionStartDate As Nullable(Of DateTime)
        Get
            Return _provisionStartDate
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_provisionStartDate, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionStartDate", _provisionStartDate)
                _provisionStartDate = value
                OnPropertyChanged("ProvisionStartDate")
            End If
        End Set
    End Property
    Private _provisionStartDate As Nullable(Of DateTime)

    <DataMember()>
    Public Property ProvisionEndDate As Nullable(Of DateTime)
        Get
            Return _provisionEndDate
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_provisionEndDate, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionEndDate", _provisionEndDate)
                _provisionEndDate = value
                OnPropertyChanged("ProvisionEndDate")
            End If
        End Set
    End Property
    Private _provisionEndDate As Nullable(Of DateTime)

    ''' <summary>
    ''' Decimal equality compares numeric value, so after 12.5 is stored, assigning 12.50 passes the
    ''' Equals test as equal and records nothing.
    ''' </summary>
    <DataMember()>
    Public Property DiscountPercentage As Nullable(Of Decimal)
        Get
            Return _discountPercentage
        End Get
        Set(value As Nullable(Of Decimal))
            If Not Object.Equals(_discountPercentage, value) Then
                ChangeTracker.RecordOriginalValue("DiscountPercentage", _discountPercentage)
                _discountPercentage = value
                OnPropertyChanged("DiscountPercentage")
            End If
        End Set
    End Property
    Private _discountPercentage As Nullable(Of Decimal)

    <DataMember()>
    Public Property VenueRoom As Nullable(Of Guid)
        Get
            Return _venueRoom
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_venueRoom, value) Then
                ChangeTracker.RecordOriginalValue("VenueRoom", _venueRoom)
                _venueRoom = value
                OnPropertyChanged("VenueRoom")
            End If
        End Set
    End Property
    Private _venueRoom As Nullable(Of Guid)

    <DataMember()>
    Public Property Schedule As Nullable(Of Guid)
        Get
            Return _schedule
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_schedule, value) Then
                ChangeTracker.RecordOriginalValue("Schedule", _schedule)
                _schedule = value
                OnPropertyChanged("Schedule")
            End If
        End Set
    End Property
    Private _schedule As Nullable(Of Guid)

    <DataMember()>
    Public Property ScheduleCreateDateTime As Nullable(Of DateTime)
        Get
            Return _scheduleCreateDateTime
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_scheduleCreateDateTime, value) Then
                ChangeTracker.RecordOriginalValue("ScheduleCreateDateTime", _scheduleCreateDateTime)
                _scheduleCreateDateTime = value
                OnPropertyChanged("ScheduleCreateDateTime")
            End If
        End Set
    End Property
    Private _scheduleCreateDateTime As Nullable(Of DateTime)

    ''' <summary>
    ''' The same name string is used for the tracker entry, the event argument and the
    ''' GetDataboundProperties entry; all three must match the property name exactly.
    ''' </summary>
    <DataMember()>
    Public Property Teacher_s_ As String
        Get
            Return _teacher_s_
        End Get
        Set(value As String)
            If Not Object.Equals(_teacher_s_, value) Then
                ChangeTracker.RecordOriginalValue("Teacher_s_", _teacher_s_)
                _teacher_s_ = value
                OnPropertyChanged("Teacher_s_")
            End If
        End Set
    End Property
    Private _teacher_s_ As String

    <DataMember()>
    Public Property FirstLessonTime As Nullable(Of DateTime)
        Get
            Return _firstLessonTime
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_firstLessonTime, value) Then
                ChangeTracker.RecordOriginalValue("FirstLessonTime", _firstLessonTime)
                _firstLessonTime = value
                OnPropertyChanged("FirstLessonTime")
            End If
        End Set
    End Property
    Private _firstLessonTime As Nullable(Of DateTime)

    ''' <summary>
    ''' A Byte from 0 to 255, with its text shown separately in FirstLessonDayDsc; the two are set
    ''' independently and nothing here keeps them in step.
    ''' </summary>
    <DataMember()>
    Public Property FirstLessonDay As Nullable(Of Byte)
        Get
            Return _firstLessonDay
        End Get
        Set(value As Nullable(Of Byte))
            If Not Object.Equals(_firstLessonDay, value) Then
                ChangeTracker.RecordOriginalValue("FirstLessonDay", _firstLessonDay)
                _firstLessonDay = value
                OnPropertyChanged("FirstLessonDay")
            End If
        End Set
    End Property
    Private _firstLessonDay As Nullable(Of Byte)

    <DataMember()>
    Public Property FirstLessonDayDsc As String
        Get
            Return _firstLessonDayDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_firstLessonDayDsc, value) Then
                ChangeTracker.RecordOriginalValue("FirstLessonDayDsc", _firstLessonDayDsc)
                _firstLessonDayDsc = value
                OnPropertyChanged("FirstLessonDayDsc")
            End If
        End Set
    End Property
    Private _firstLessonDayDsc As String

    ''' <summary>
    ''' Held as a Short, so it fits values up to 32767.
    ''' </summary>
    <DataMember()>
    Public Property Duration As Nullable(Of Short)
        Get
            Return _duration
        End Get
        Set(value As Nullable(Of Short))
            If Not Object.Equals(_duration, value) Then
                ChangeTracker.RecordOriginalValue("Duration", _duration)
                _duration = value
                OnPropertyChanged("Duration")
            End If
        End Set
    End Property
    Private _duration As Nullable(Of Short)

    ''' <summary>
    ''' Held as a Byte, so a value above 255 cannot be stored.
    ''' </summary>
    <DataMember()>
    Public Property NoOfSessions As Nullable(Of Byte)
        Get
            Return _noOfSessions
        End Get
        Set(value As Nullable(Of Byte))
            If Not Object.Equals(_noOfSessions, value) Then
                ChangeTracker.RecordOriginalValue("NoOfSessions", _noOfSessions)
                _noOfSessions = value
                OnPropertyChanged("NoOfSessions")
            End If
        End Set
    End Property
    Private _noOfSessions As Nullable(Of Byte)

    <DataMember()>
    Public Property ProvisionPeriodFromDate As Nullable(Of DateTime)
        Get
            Return _provisionPeriodFromDate
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_provisionPeriodFromDate, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodFromDate", _provisionPeriodFromDate)
                _provisionPeriodFromDate = value
                OnPropertyChanged("ProvisionPeriodFromDate")
            End If
        End Set
    End Property
    Private _provisionPeriodFromDate As Nullable(Of DateTime)

    <DataMember()>
    Public Property ProvisionPeriodToDate As Nullable(Of DateTime)
        Get
            Return _provisionPeriodToDate
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_provisionPeriodToDate, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodToDate", _provisionPeriodToDate)
                _provisionPeriodToDate = value
                OnPropertyChanged("ProvisionPeriodToDate")
            End If
        End Set
    End Property
    Private _provisionPeriodToDate As Nullable(Of DateTime)

    <DataMember()>
    Public Property ProvisionPeriodType As Nullable(Of Guid)
        Get
            Return _provisionPeriodType
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_provisionPeriodType, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPeriodType", _provisionPeriodType)
                _provisionPeriodType = value
                OnPropertyChanged("ProvisionPeriodType")
            End If
        End Set
    End Property
    Private _provisionPeriodType As Nullable(Of Guid)

    ''' <summary>
    ''' Not in the GetDataboundProperties list, like ActivityGroup, ActivityGroupDsc,
    ''' ActivityClassification and ActivityClassificationDsc below.
    ''' </summary>
    <DataMember()>
    Public Property ActivityDsc As String
        Get
            Return _activityDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityDsc", _activityDsc)
                _activityDsc = value
                OnPropertyChanged("ActivityDsc")
            End If
        End Set
    End Property
    Private _activityDsc As String

    ''' <summary>
    ''' Non-nullable Guid, like Activity and ActivityClassification, so it always holds a value and
    ''' never reads as Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ActivityGroup As Guid
        Get
            Return _activityGroup
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activityGroup, value) Then
                ChangeTracker.RecordOriginalValue("ActivityGroup", _activityGroup)
                _activityGroup = value
                OnPropertyChanged("ActivityGroup")
            End If
        End Set
    End Property
    Private _activityGroup As Guid

    <DataMember()>
    Public Property ActivityGroupDsc As String
        Get
            Return _activityGroupDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityGroupDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityGroupDsc", _activityGroupDsc)
                _activityGroupDsc = value
                OnPropertyChanged("ActivityGroupDsc")
            End If
        End Set
    End Property
    Private _activityGroupDsc As String

    <DataMember()>
    Public Property ActivityClassificationDsc As String
        Get
            Return _activityClassificationDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_activityClassificationDsc, value) Then
                ChangeTracker.RecordOriginalValue("ActivityClassificationDsc", _activityClassificationDsc)
                _activityClassificationDsc = value
                OnPropertyChanged("ActivityClassificationDsc")
            End If
        End Set
    End Property
    Private _activityClassificationDsc As String

    <DataMember()>
    Public Property ActivityClassification As Guid
        Get
            Return _activityClassification
        End Get
        Set(value As Guid)
            If Not Object.Equals(_activityClassification, value) Then
                ChangeTracker.RecordOriginalValue("ActivityClassification", _activityClassification)
                _activityClassification = value
                OnPropertyChanged("ActivityClassification")
            End If
        End Set
    End Property
    Private _activityClassification As Guid

    <DataMember()>
    Public Property VenueRoomDsc As String
        Get
            Return _venueRoomDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_venueRoomDsc, value) Then
                ChangeTracker.RecordOriginalValue("VenueRoomDsc", _venueRoomDsc)
                _venueRoomDsc = value
                OnPropertyChanged("VenueRoomDsc")
            End If
        End Set
    End Property
    Private _venueRoomDsc As String

    ''' <summary>
    ''' A String, unlike the Guid-typed IDs here; not in the GetDataboundProperties list, though
    ''' ActivityTypeDsc is.
    ''' </summary>
    <DataMember()>
    Public Property ActivityType As String
        Get
            Return _activityType
        End Get
        Set(value As String)
            If Not Object.Equals(_activityType, value) Then
                ChangeTracker.RecordOriginalValue("ActivityType", _activityType)
                _activityType = value
                OnPropertyChanged("ActivityType")
            End If
        End Set
    End Property
    Private _activityType As String

    <DataMember()>
    Public Property ProvisionStatus As Nullable(Of Byte)
        Get
            Return _provisionStatus
        End Get
        Set(value As Nullable(Of Byte))
            If Not Object.Equals(_provisionStatus, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionStatus", _provisionStatus)
                _provisionStatus = value
                OnPropertyChanged("ProvisionStatus")
            End If
        End Set
    End Property
    Private _provisionStatus As Nullable(Of Byte)

    <DataMember()>
    Public Property FirstSession As Nullable(Of Guid)
        Get
            Return _firstSession
        End Get
        Set(value As Nullable(Of Guid))
            If Not Object.Equals(_firstSession, value) Then
                ChangeTracker.RecordOriginalValue("FirstSession", _firstSession)
                _firstSession = value
                OnPropertyChanged("FirstSession")
            End If
        End Set
    End Property
    Private _firstSession As Nullable(Of Guid)

    <DataMember()>
    Public Property FirstSessionDateTime As Nullable(Of DateTime)
        Get
            Return _firstSessionDateTime
        End Get
        Set(value As Nullable(Of DateTime))
            If Not Object.Equals(_firstSessionDateTime, value) Then
                ChangeTracker.RecordOriginalValue("FirstSessionDateTime", _firstSessionDateTime)
                _firstSessionDateTime = value
                OnPropertyChanged("FirstSessionDateTime")
            End If
        End Set
    End Property
    Private _firstSessionDateTime As Nullable(Of DateTime)

    <DataMember()>
    Public Property FirstSessionDuration As Nullable(Of Short)
        Get
            Return _firstSessionDuration
        End Get
        Set(value As Nullable(Of Short))
            If Not Object.Equals(_firstSessionDuration, value) Then
                ChangeTracker.RecordOriginalValue("FirstSessionDuration", _firstSessionDuration)
                _firstSessionDuration = value
                OnPropertyChanged("FirstSessionDuration")
            End If
        End Set
    End Property
    Private _firstSessionDuration As Nullable(Of Short)

    ''' <summary>
    ''' Not in the GetDataboundProperties list, like ContractType further down.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlanNotes As String
        Get
            Return _activityPlanNotes
        End Get
        Set(value As String)
            If Not Object.Equals(_activityPlanNotes, value) Then
                ChangeTracker.RecordOriginalValue("ActivityPlanNotes", _activityPlanNotes)
                _activityPlanNotes = value
                OnPropertyChanged("ActivityPlanNotes")
            End If
        End Set
    End Property
    Private _activityPlanNotes As String

    ''' <summary>
    ''' Nullable(Of Integer), so it can be empty when no count is set.
    ''' </summary>
    <DataMember()>
    Public Property ProvisionPupilCount As Nullable(Of Integer)
        Get
            Return _provisionPupilCount
        End Get
        Set(value As Nullable(Of Integer))
            If Not Object.Equals(_provisionPupilCount, value) Then
                ChangeTracker.RecordOriginalValue("ProvisionPupilCount", _provisionPupilCount)
                _provisionPupilCount = value
                OnPropertyChanged("ProvisionPupilCount")
            End If
        End Set
    End Property
    Private _provisionPupilCount As Nullable(Of Integer)

    <DataMember()>
    Public Property ContractType As String
        Get
            Return _contractType
        End Get
        Set(value As String)
            If Not Object.Equals(_contractType, value) Then
                ChangeTracker.RecordOriginalValue("ContractType", _contractType)
                _contractType = value
                OnPropertyChanged("ContractType")
            End If
        End Set
    End Property
    Private _contractType As String

    <DataMember()>
    Public Property CourseDsc As String
        Get
            Return _courseDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_courseDsc, value) Then
                ChangeTracker.RecordOriginalValue("CourseDsc", _courseDsc)
                _courseDsc = value
                OnPropertyChanged("CourseDsc")
            End If
        End Set
    End Property
    Private _courseDsc As String

    <DataMember()>
    Public Property CourseShortDsc As String
        Get
            Return _courseShortDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_courseShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("CourseShortDsc", _courseShortDsc)
                _courseShortDsc = value
                OnPropertyChanged("CourseShortDsc")
            End If
        End Set
    End Property
    Private _courseShortDsc As String

    <DataMember()>
    Public Property ModuleDsc As String
        Get
            Return _moduleDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_moduleDsc, value) Then
                ChangeTracker.RecordOriginalValue("ModuleDsc", _moduleDsc)
                _moduleDsc = value
                OnPropertyChanged("ModuleDsc")
            End If
        End Set
    End Property
    Private _moduleDsc As String

    ''' <summary>
    ''' Last value property; ModuleShortDsc is also the final entry of GetDataboundProperties.
    ''' </summary>
    <DataMember()>
    Public Property ModuleShortDsc As String
        Get
            Return _moduleShortDsc
        End Get
        Set(value As String)
            If Not Object.Equals(_moduleShortDsc, value) Then
                ChangeTracker.RecordOriginalValue("ModuleShortDsc", _moduleShortDsc)
                _moduleShortDsc = value
                OnPropertyChanged("ModuleShortDsc")
            End If
        End Set
    End Property
    Private _moduleShortDsc As String

    ''' <summary>
    ''' Moves the tracker to Modified unless it is Added or Deleted, so a new row stays Added and a
    ''' deleted row stays Deleted after an edit, while Unchanged or Modified ends as Modified. The
    ''' state is set before the event is raised, so PropertyChanged handlers already see Modified.
    ''' An override that skips the base call skips both steps.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        If (ChangeTracker.State <> ObjectState.Added AndAlso ChangeTracker.State <> ObjectState.Deleted) Then
            ChangeTracker.State = ObjectState.Modified
        End If
        ' Raised after the field is stored, so listeners that read the property back get the new
        ' value.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Declared Private while implementing INotifyPropertyChanged.PropertyChanged, so code can
    ''' subscribe only through an INotifyPropertyChanged reference; binding that goes through the
    ''' interface still sees it.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged without touching the tracker state, so listeners hear of the change
    ''' but the row is not marked Modified.
    ''' </summary>
    Protected Overridable Sub OnNavigationPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "ChangeTracking"


    ''' <summary>
    ''' A data member, so the tracker travels with the entity through DataContract serialization and
    ''' Clone, while the backing field below is NonSerialized for formatter-based serialization.
    ''' </summary>
    <DataMember()>
    Public Property ChangeTracker As ObjectChangeTracker Implements IObjectWithChangeTracker.ChangeTracker

        Get
            ' Lazy creation: the first read builds a tracker and subscribes to it, so the setters
            ' and OnPropertyChanged never get Nothing, even on an instance that was never given a
            ' tracker, such as one restored by a formatter that skipped the field.
            If _changeTracker Is Nothing Then
                _changeTracker = New ObjectChangeTracker()
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            Return _changeTracker
        End Get
        Set(value As ObjectChangeTracker)
            ' Unsubscribes from the old tracker first so it can no longer call into this entity;
            ' otherwise a replaced tracker moving to Deleted would still clear this entity's
            ' navigation properties.
            If _changeTracker IsNot Nothing Then
                RemoveHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
            _changeTracker = value
            ' Assigning Nothing leaves the field empty with no handler; the next read of the
            ' getter then creates and subscribes a fresh tracker.
            If _changeTracker IsNot Nothing Then
                AddHandler _changeTracker.ObjectStateChanging, AddressOf HandleObjectStateChanging
            End If
        End Set
    End Property
    ''' <summary>
    ''' NonSerialized keeps formatter-based serialization from writing the field, so after such a
    ''' round trip the getter builds a new tracker on first use.
    ''' </summary>
    <NonSerialized()>
    Private _changeTracker As ObjectChangeTracker

    ''' <summary>
    ''' Only a move to Deleted causes clearing; every other state change passes through without
    ''' effect.
    ''' </summary>
    Private Sub HandleObjectStateChanging(sender As Object, e As ObjectStateChangingEventArgs)
        If e.NewState = ObjectState.Deleted Then
            ClearNavigationProperties()
        End If
    End Sub

    ''' <summary>
    ''' True only between the OnDeserializing and OnDeserialized callbacks; the setter is Private,
    ''' so only those callbacks change it, and subclasses can read it to tell a restore from a real
    ''' edit.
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

    <OnDeserializing()>
    Public Sub OnDeserializingMethod(context As StreamingContext)
        ' Runs before any member is read back, so the flag is already True while the serializer
        ' fills the properties.
        IsDeserializing = True
    End Sub

    <OnDeserialized()>
    Public Sub OnDeserializedMethod(context As StreamingContext)
        ' Runs after all members are restored, so the flag is cleared only once the object is
        ' complete.
        IsDeserializing = False
        ' Reading ChangeTracker creates a tracker if none came back with the data, and tracking is
        ' then turned on, so edits made after deserialization or Clone are recorded.
        ChangeTracker.ChangeTrackingEnabled = True
    End Sub

    ''' <summary>
    ''' Has no body in this class; HandleObjectStateChanging calls it when the tracker moves to
    ''' Deleted, and a subclass overrides it to drop its related objects.
    ''' </summary>
    Protected Overridable Sub ClearNavigationProperties()
    End Sub

#End Region

End Class
End Namespace
