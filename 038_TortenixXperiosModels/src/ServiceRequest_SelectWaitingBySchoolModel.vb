' Holds one service request row as a serializable record: the request, contact and teacher
' identifiers, the activity and prospectus, the rate and band charges, six term flags with six
' session counts, and the names of the contact and the booker. The constructor gives every
' property a starting value. After that, each property reads and writes only its own private
' field, with no checks and no side effects. Every property carries DataMember, which marks it as
' a data member for serialization through System.Runtime.Serialization.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Inherits ListBaseModel, so each instance also has whatever that base type declares, alongside
''' the properties listed here.
''' </summary>
Public Class ServiceRequest_SelectWaitingBySchoolModel
      Inherits ListBaseModel

        ''' <summary>
        ''' Sets a starting value for every property. Guid identifiers start at Guid.Empty, nullable
        ''' values start with no value, and numbers and flags start at zero or False. ContactID is
        ''' the exception described below.
        ''' </summary>
        Public Sub New()
           ' ContactID is the only identifier seeded with Guid.NewGuid, so two new instances never
           ' share it. A caller that fills the model from stored data must overwrite it, or the
           ' random value remains.
           ContactID = Guid.NewGuid
ActivityGroupDsc = Nothing
ActivityGroup = Nothing
' Title, Status, Notes and ActivityDsc start as empty strings, while the other strings start as
' Nothing. Code reading a fresh instance therefore has to handle both forms.
Title = ""
DescriptionDetail = Nothing
ProspectusItem = Guid.Empty
MaximumFrequencyUnit = 0
MinimumFrequencyUnit = 0
' AgeFrom, AgeTo, Frequency and StartDateOption are Byte, so zero is the lowest value they can
' hold and 255 the highest.
AgeFrom = 0
AgeTo = 0
TeacherID = Nothing
Frequency = 0
Status = ""
Notes = ""
AcademicYear = Guid.Empty
ActivityRate = Guid.Empty
' The six term flags start False. Nothing links them to the six session counts set further down,
' so a term can be flagged with zero sessions, or have sessions without being flagged.
TermRequired1 = False
TermRequired2 = False
TermRequired3 = False
TermRequired4 = False
TermRequired5 = False
TermRequired6 = False
' Assigning Nothing to a Date? leaves it with no value rather than a minimum date, so
' FromDate.HasValue is False after construction. The same holds for DateApprovedByTeacher.
FromDate = Nothing
Quantity = 0
Duration = 0
ServiceRequest = Guid.Empty
DateApprovedByTeacher = Nothing
Prospectus = Nothing
ProspectusDsc = Nothing
StartDateOption = 0
ActivityDsc = ""
Activity = Guid.Empty
' ActivityRate is a plain Guid and so can only fall back to Guid.Empty. The four numbered rates
' are Guid? and start with no value, which keeps "not set" distinct from an empty identifier.
ActivityRate1 = Nothing
ActivityRate2 = Nothing
ActivityRate3 = Nothing
ActivityRate4 = Nothing
ActivityRateCharge = Nothing
' The four charge values are Decimal? and start with no value, not zero, so a missing charge can
' be told apart from a charge of 0.
Charge = Nothing
Band2Charge = Nothing
Band3Charge = Nothing
Band4Charge = Nothing
' Three upper limits are held against four charge values. The model pairs none of them and
' computes nothing from them; any such use happens in the code that reads this record.
Band1UpperLimit = Nothing
Band2UpperLimit = Nothing
Band3UpperLimit = Nothing
ActivityRateChargeBasis = Nothing
FirstName = Nothing
LastName = Nothing
BookerFirstName = Nothing
BookerLastName = Nothing
ServiceType = Guid.Empty
ActivityRate1Dsc = Nothing
' The six session counts start at 0. They are Integer, so negative values are also accepted.
Term1Sessions = 0
Term2Sessions = 0
Term3Sessions = 0
Term4Sessions = 0
Term5Sessions = 0
Term6Sessions = 0

        End Sub
        ''' <summary>
        ''' Every property below has the same shape: the getter returns the backing field, and the
        ''' setter stores the value unchanged. No property validates its input, raises a
        ''' notification or touches any other property.
        ''' </summary>
        <DataMember()> _
        Public Property ContactID As Guid
            Get
                Return _ContactID
            End Get
            Set(value As Guid)
                   _ContactID = value
            End Set
        End Property
        Private _ContactID As Guid
          <DataMember()>
        Public Property ActivityGroupDsc As String
            Get
                Return _ActivityGroupDsc
            End Get
            Set(value As String)
                   _ActivityGroupDsc = value
            End Set
        End Property
        Private _ActivityGroupDsc As String
          ''' <summary>
          ''' ActivityGroup is Guid?, so assigning Nothing clears it. The non-nullable Guid
          ''' properties behave differently: ContactID, ProspectusItem, AcademicYear, ActivityRate,
          ''' ServiceRequest, Activity and ServiceType turn Nothing into Guid.Empty.
          ''' </summary>
          <DataMember()>
        Public Property ActivityGroup As Guid?
            Get
                Return _ActivityGroup
            End Get
            Set(value As Guid?)
                   _ActivityGroup = value
            End Set
        End Property
        Private _ActivityGroup As Guid?
          <DataMember()>
        Public Property Title As String
            Get
                Return _Title
            End Get
            Set(value As String)
                   _Title = value
            End Set
        End Property
        Private _Title As String
          <DataMember()>
        Public Property DescriptionDetail As String
            Get
                Return _DescriptionDetail
            End Get
            Set(value As String)
                   _DescriptionDetail = value
            End Set
        End Property
        Private _DescriptionDetail As String
          ''' <summary>
          ''' Because ProspectusItem is a non-nullable Guid, a caller cannot tell an unset value
          ''' from one that was explicitly set to Guid.Empty.
          ''' </summary>
          <DataMember()>
        Public Property ProspectusItem As Guid
            Get
                Return _ProspectusItem
            End Get
            Set(value As Guid)
                   _ProspectusItem = value
            End Set
        End Property
        Private _ProspectusItem As Guid
          ''' <summary>
          ''' MaximumFrequencyUnit and MinimumFrequencyUnit are stored independently. For example, a
          ''' minimum of 5 with a maximum of 2 is kept exactly as given.
          ''' </summary>
          <DataMember()>
        Public Property MaximumFrequencyUnit As Integer
            Get
                Return _MaximumFrequencyUnit
            End Get
            Set(value As Integer)
                   _MaximumFrequencyUnit = value
            End Set
        End Property
        Private _MaximumFrequencyUnit As Integer
          <DataMember()>
        Public Property MinimumFrequencyUnit As Integer
            Get
                Return _MinimumFrequencyUnit
            End Get
            Set(value As Integer)
                   _MinimumFrequencyUnit = value
            End Set
        End Property
        Private _MinimumFrequencyUnit As Integer
          ''' <summary>
          ''' Under Visual Basic's default overflow checking, assigning a wider value outside 0 to
          ''' 255 to this Byte throws an OverflowException. For example, converting the Integer 300
          ''' fails before the setter ever runs.
          ''' </summary>
          <DataMember()>
        Public Property AgeFrom As Byte
            Get
                Return _AgeFrom
            End Get
            Set(value As Byte)
                   _AgeFrom = value
            End Set
        End Property
        Private _AgeFrom As Byte
          ''' <summary>
          ''' No rule keeps AgeTo at or above AgeFrom. AgeFrom 12 with AgeTo 5 is stored as given.
          ''' </summary>
          <DataMember()>
        Public Property AgeTo As Byte
            Get
                Return _AgeTo
            End Get
            Set(value As Byte)
                   _AgeTo = value
            End Set
        End Property
        Private _AgeTo As Byte
          ''' <summary>
          ''' TeacherID is Guid? and starts with no value. Code reading it must check HasValue
          ''' before taking Value, or it will throw InvalidOperationException.
          ''' </summary>
          <DataMember()>
        Public Property TeacherID As Guid?
            Get
                Return _TeacherID
            End Get
            Set(value As Guid?)
                   _TeacherID = value
            End Set
        End Property
        Private _TeacherID As Guid?
          ''' <summary>
          ''' Frequency is a Byte, while the two frequency unit properties above are Integer. A
          ''' value copied between them can overflow in the narrowing direction.
          ''' </summary>
          <DataMember()>
        Public Property Frequency As Byte
            Get
                Return _Frequency
            End Get
            Set(value As Byte)
                   _Frequency = value
            End Set
        End Property
        Private _Frequency As Byte
          <DataMember()>
        Public Property Status As String
            Get
                Return _Status
            End Get
            Set(value As String)
                   _Status = value
            End Set
        End Property
        Private _Status As String
          <DataMember()>
        Public Property Notes As String
            Get
                Return _Notes
            End Get
            Set(value As String)
                   _Notes = value
            End Set
        End Property
        Private _Notes As String
          <DataMember()>
        Public Property AcademicYear As Guid
            Get
                Return _AcademicYear
            End Get
            Set(value As Guid)
                   _AcademicYear = value
            End Set
        End Property
        Private _AcademicYear As Guid
          <DataMember()>
        Public Property ActivityRate As Guid
            Get
                Return _ActivityRate
            End Get
            Set(value As Guid)
                   _ActivityRate = value
            End Set
        End Property
        Private _ActivityRate As Guid
          ''' <summary>
          ''' Each term flag is an independent Boolean. Setting one leaves the other five unchanged.
          ''' </summary>
          <DataMember()>
        Public Property TermRequired1 As Boolean
            Get
                Return _TermRequired1
            End Get
            Set(value As Boolean)
                   _TermRequired1 = value
            End Set
        End Property
        Private _TermRequired1 As Boolean
          <DataMember()>
        Public Property TermRequired2 As Boolean
            Get
                Return _TermRequired2
            End Get
            Set(value As Boolean)
                   _TermRequired2 = value
            End Set
        End Property
        Private _TermRequired2 As Boolean
          <DataMember()>
        Public Property TermRequired3 As Boolean
            Get
                Return _TermRequired3
            End Get
            Set(value As Boolean)
                   _TermRequired3 = value
            End Set
        End Property
        Private _TermRequired3 As Boolean
          <DataMember()>
        Public Property TermRequired4 As Boolean
            Get
                Return _TermRequired4
            End Get
            Set(value As Boolean)
                   _TermRequired4 = value
            End Set
        End Property
        Private _TermRequired4 As Boolean
          <DataMember()>
        Public Property TermRequired5 As Boolean
            Get
                Return _TermRequired5
            End Get
            Set(value As Boolean)
                   _TermRequired5 = value
            End Set
        End Property
        Private _TermRequired5 As Boolean
          <DataMember()>
        Public Property TermRequired6 As Boolean
            Get
                Return _TermRequired6
            End Get
            Set(value As Boolean)
                   _TermRequired6 = value
            End Set
        End Property
        Private _TermRequired6 As Boolean
          <DataMember()>
        Public Property FromDate As Date?
            Get
                Return _FromDate
            End Get
            Set(value As Date?)
                   _FromDate = value
            End Set
        End Property
        Private _FromDate As Date?
          ''' <summary>
          ''' Quantity and Duration accept any Integer, including zero and negatives. Nothing here
          ''' checks or derives either value.
          ''' </summary>
          <DataMember()>
        Public Property Quantity As Integer
            Get
                Return _Quantity
            End Get
            Set(value As Integer)
                   _Quantity = value
            End Set
        End Property
        Private _Quantity As Integer
          <DataMember()>
        Public Property Duration As Integer
            Get
                Return _Duration
            End Get
            Set(value As Integer)
                   _Duration = value
            End Set
        End Property
        Private _Duration As Integer
          <DataMember()>
        Public Property ServiceRequest As Guid
            Get
                Return _ServiceRequest
            End Get
            Set(value As Guid)
                   _ServiceRequest = value
            End Set
        End Property
        Private _ServiceRequest As Guid
          <DataMember()>
        Public Property DateApprovedByTeacher As Date?
            Get
                Return _DateApprovedByTeacher
            End Get
            Set(value As Date?)
                   _DateApprovedByTeacher = value
            End Set
        End Property
        Private _DateApprovedByTeacher As Date?
          <DataMember()>
        Public Property Prospectus As Guid?
            Get
                Return _Prospectus
            End Get
            Set(value As Guid?)
                   _Prospectus = value
            End Set
        End Property
        Private _Prospectus As Guid?
          <DataMember()>
        Public Property ProspectusDsc As String
            Get
                Return _ProspectusDsc
            End Get
            Set(value As String)
                   _ProspectusDsc = value
            End Set
        End Property
        Private _ProspectusDsc As String
          ''' <summary>
          ''' StartDateOption holds a raw Byte. This class attaches no meaning to particular values
          ''' and does not restrict them.
          ''' </summary>
          <DataMember()>
        Public Property StartDateOption As Byte
            Get
                Return _StartDateOption
            End Get
            Set(value As Byte)
                   _StartDateOption = value
            End Set
        End Property
        Private _StartDateOption As Byte
          <DataMember()>
        Public Property ActivityDsc As String
            Get
                Return _ActivityDsc
            End Get
            Set(value As String)
                   _ActivityDsc = value
            End Set
        End Property
        Private _ActivityDsc As String
          <DataMember()>
        Public Property Activity As Guid
            Get
                Return _Activity
            End Get
            Set(value As Guid)
                   _Activity = value
            End Set
        End Property
        Private _Activity As Guid
          ''' <summary>
          ''' When ActivityRate1 to ActivityRate4 are unset they read as no value, which serializes
          ''' differently from Guid.Empty.
          ''' </summary>
          <DataMember()>
        Public Property ActivityRate1 As Guid?
            Get
                Return _ActivityRate1
            End Get
            Set(value As Guid?)
                   _ActivityRate1 = value
            End Set
        End Property
        Private _ActivityRate1 As Guid?
          <DataMember()>
        Public Property ActivityRate2 As Guid?
            Get
                Return _ActivityRate2
            End Get
            Set(value As Guid?)
                   _ActivityRate2 = value
            End Set
        End Property
        Private _ActivityRate2 As Guid?
          <DataMember()>
        Public Property ActivityRate3 As Guid?
            Get
                Return _ActivityRate3
            End Get
            Set(value As Guid?)
                   _ActivityRate3 = value
            End Set
        End Property
        Private _ActivityRate3 As Guid?
          <DataMember()>
        Public Property ActivityRate4 As Guid?
            Get
                Return _ActivityRate4
            End Get
            Set(value As Guid?)
                   _ActivityRate4 = value
            End Set
        End Property
        Private _ActivityRate4 As Guid?
          <DataMember()>
        Public Property ActivityRateCharge As Guid?
            Get
                Return _ActivityRateCharge
            End Get
            Set(value As Guid?)
                   _ActivityRateCharge = value
            End Set
        End Property
        Private _ActivityRateCharge As Guid?
          ''' <summary>
          ''' Charge, Band2Charge, Band3Charge and Band4Charge are independent nullable decimals.
          ''' Setting one does not fill or clear the others.
          ''' </summary>
          <DataMember()>
        Public Property Charge As Decimal?
            Get
                Return _Charge
            End Get
            Set(value As Decimal?)
                   _Charge = value
            End Set
        End Property
        Private _Charge As Decimal?
          <DataMember()>
        Public Property Band2Charge As Decimal?
            Get
                Return _Band2Charge
            End Get
            Set(value As Decimal?)
                   _Band2Charge = value
            End Set
        End Property
        Private _Band2Charge As Decimal?
          <DataMember()>
        Public Property Band3Charge As Decimal?
            Get
                Return _Band3Charge
            End Get
            Set(value As Decimal?)
                   _Band3Charge = value
            End Set
        End Property
        Private _Band3Charge As Decimal?
          <DataMember()>
        Public Property Band4Charge As Decimal?
            Get
                Return _Band4Charge
            End Get
            Set(value As Decimal?)
                   _Band4Charge = value
            End Set
        End Property
        Private _Band4Charge As Decimal?
          ''' <summary>
          ''' The band limits are Integer? and accept any value. No ordering is enforced, so
          ''' Band1UpperLimit 50 with Band2UpperLimit 20 is stored unchanged.
          ''' </summary>
          <DataMember()>
        Public Property Band1UpperLimit As Integer?
            Get
                Return _Band1UpperLimit
            End Get
            Set(value As Integer?)
                   _Band1UpperLimit = value
            End Set
        End Property
        Private _Band1UpperLimit As Integer?
          <DataMember()>
        Public Property Band2UpperLimit As Integer?
            Get
                Return _Band2UpperLimit
            End Get
            Set(value As Integer?)
                   _Band2UpperLimit = value
            End Set
        End Property
        Private _Band2UpperLimit As Integer?
          <DataMember()>
        Public Property Band3UpperLimit As Integer?
            Get
                Return _Band3UpperLimit
            End Get
            Set(value As Integer?)
                   _Band3UpperLimit = value
            End Set
        End Property
        Private _Band3UpperLimit As Integer?
          <DataMember()>
        Public Property ActivityRateChargeBasis As String
            Get
                Return _ActivityRateChargeBasis
            End Get
            Set(value As String)
                   _ActivityRateChargeBasis = value
            End Set
        End Property
        Private _ActivityRateChargeBasis As String
          ''' <summary>
          ''' FirstName and LastName are kept separate from BookerFirstName and BookerLastName, so
          ''' one record can carry two different people's names.
          ''' </summary>
          <DataMember()>
        Public Property FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                   _FirstName = value
            End Set
        End Property
        Private _FirstName As String
          <DataMember()>
        Public Property LastName As String
            Get
                Return _LastName
            End Get
            Set(value As String)
                   _LastName = value
            End Set
        End Property
        Private _LastName As String
          <DataMember()>
        Public Property BookerFirstName As String
            Get
                Return _BookerFirstName
            End Get
            Set(value As String)
                   _BookerFirstName = value
            End Set
        End Property
        Private _BookerFirstName As String
          <DataMember()>
        Public Property BookerLastName As String
            Get
                Return _BookerLastName
            End Get
            Set(value As String)
                   _BookerLastName = value
            End Set
        End Property
        Private _BookerLastName As String
          <DataMember()>
        Public Property ServiceType As Guid
            Get
                Return _ServiceType
            End Get
            Set(value As Guid)
                   _ServiceType = value
            End Set
        End Property
        Private _ServiceType As Guid
          <DataMember()>
        Public Property ActivityRate1Dsc As String
            Get
                Return _ActivityRate1Dsc
            End Get
            Set(value As String)
                   _ActivityRate1Dsc = value
            End Set
        End Property
        Private _ActivityRate1Dsc As String
          ''' <summary>
          ''' Term1Sessions to Term6Sessions are plain counters with no link to each other or to the
          ''' term flags. Any totalling across them happens outside this class.
          ''' </summary>
          <DataMember()>
        Public Property Term1Sessions As Integer
            Get
                Return _Term1Sessions
            End Get
            Set(value As Integer)
                   _Term1Sessions = value
            End Set
        End Property
        Private _Term1Sessions As Integer
          <DataMember()>
        Public Property Term2Sessions As Integer
            Get
                Return _Term2Sessions
            End Get
            Set(value As Integer)
                   _Term2Sessions = value
            End Set
        End Property
        Private _Term2Sessions As Integer
          <DataMember()>
        Public Property Term3Sessions As Integer
            Get
                Return _Term3Sessions
            End Get
            Set(value As Integer)
                   _Term3Sessions = value
            End Set
        End Property
        Private _Term3Sessions As Integer
          <DataMember()>
        Public Property Term4Sessions As Integer
            Get
                Return _Term4Sessions
            End Get
            Set(value As Integer)
                   _Term4Sessions = value
            End Set
        End Property
        Private _Term4Sessions As Integer
          <DataMember()>
        Public Property Term5Sessions As Integer
            Get
                Return _Term5Sessions
            End Get
            Set(value As Integer)
                   _Term5Sessions = value
            End Set
        End Property
        Private _Term5Sessions As Integer
          ''' <summary>
          ''' Term6Sessions is the last property. Like the others, it is only stored and returned.
          ''' </summary>
          <DataMember()>
        Public Property Term6Sessions As Integer
            Get
                Return _Term6Sessions
            End Get
            Set(value As Integer)
                   _Term6Sessions = value
            End Set
        End Property
        Private _Term6Sessions As Integer
          
End Class
