' Holds one flat record of identifiers, descriptions, counts, charges and per-term flags, with no
' logic beyond storing and returning values. Each value lives in a private field and is exposed
' through a read/write property marked DataMember, which is the attribute DataContractSerializer
' looks for. The constructor sets every property to a starting value. Of these, only ContactID
' gets a fresh GUID, and only four strings start as "" rather than Nothing. Identifiers come in
' two kinds: plain Guid members, which start as Guid.Empty, and Nullable(Of Guid) members, which
' start with no value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core


''' <summary>
''' No property validates, converts or cross-checks its input, so whatever a caller or deserializer
''' writes is exactly what is read back. Any rule linking two members must be enforced by the code
''' that fills the instance.
''' </summary>
Public Class ServiceRequest_SelectWaitingBySchoolByAcademicYearModel
	Inherits ListBaseModel


	#Region "Instance Variables"

		''' <summary>
		''' ContactID is the only field the constructor fills with a generated value. Two freshly
		''' built instances therefore differ here even when every other member still holds its
		''' starting value.
		''' </summary>
		Private _ContactID As System.Guid
		Private _ActivityGroupDsc As String
		''' <summary>
		''' Nullable(Of Guid) fields such as this one can be empty (HasValue is False). This is a
		''' different state from Guid.Empty, which is the starting value of the plain Guid fields.
		''' Test these with HasValue rather than by comparing to Guid.Empty.
		''' </summary>
		Private _ActivityGroup As System.Nullable(Of System.Guid)
		Private _Title As String
		Private _DescriptionDetail As String
		Private _ProspectusItem As System.Guid
		''' <summary>
		''' MaximumFrequencyUnit, MinimumFrequencyUnit and Frequency are independent integers.
		''' Nothing keeps the minimum at or below the maximum, so values such as 5, 2 and 3 can
		''' coexist unchanged.
		''' </summary>
		Private _MaximumFrequencyUnit As Integer
		Private _MinimumFrequencyUnit As Integer
		''' <summary>
		''' AgeFrom and AgeTo are not checked against each other either. Both are 0 after
		''' construction, the same value they would hold if never assigned.
		''' </summary>
		Private _AgeFrom As Integer
		Private _AgeTo As Integer
		Private _TeacherID As System.Nullable(Of System.Guid)
		Private _Frequency As Integer
		Private _Status As String
		Private _Notes As String
		Private _AcademicYear As System.Guid
		Private _ActivityRate As System.Guid
		''' <summary>
		''' The six term flags pair by number with Term1Sessions through Term6Sessions. The class
		''' does not link the two sets, so TermRequired2 can be False while Term2Sessions is 4.
		''' </summary>
		Private _TermRequired1 As Boolean
		Private _TermRequired2 As Boolean
		Private _TermRequired3 As Boolean
		Private _TermRequired4 As Boolean
		Private _TermRequired5 As Boolean
		Private _TermRequired6 As Boolean
		''' <summary>
		''' A Nothing FromDate means no date at all. That is distinct from Date.MinValue, which is
		''' what a plain Date field would hold by default.
		''' </summary>
		Private _FromDate As System.Nullable(Of Date)
		Private _Quantity As Integer
		Private _Duration As Integer
		Private _ServiceRequest As System.Guid
		Private _DateApprovedByTeacher As System.Nullable(Of Date)
		Private _Prospectus As System.Nullable(Of System.Guid)
		Private _ProspectusDsc As String
		Private _StartDateOption As Integer
		Private _ActivityDsc As String
		Private _Activity As System.Nullable(Of System.Guid)
		''' <summary>
		''' ActivityRate1 to ActivityRate4 and ActivityRateCharge are nullable, whereas ActivityRate
		''' above is a plain Guid set to Guid.Empty. Code that reads both kinds has to test each one
		''' in its own way.
		''' </summary>
		Private _ActivityRate1 As System.Nullable(Of System.Guid)
		Private _ActivityRate2 As System.Nullable(Of System.Guid)
		Private _ActivityRate3 As System.Nullable(Of System.Guid)
		Private _ActivityRate4 As System.Nullable(Of System.Guid)
		Private _ActivityRateCharge As System.Nullable(Of System.Guid)
		''' <summary>
		''' There are four Decimal charges (Charge, then Band2Charge to Band4Charge) and three
		''' Integer upper limits. The class stores them side by side and derives no amount from
		''' them. Decimal keeps values such as 0.1 plus 0.2 exactly equal to 0.3, with no binary
		''' rounding.
		''' </summary>
		Private _Charge As Decimal
		Private _Band2Charge As Decimal
		Private _Band3Charge As Decimal
		Private _Band4Charge As Decimal
		''' <summary>
		''' The three upper limits are unchecked integers. Nothing requires Band1UpperLimit to be
		''' below Band2UpperLimit, and all three are 0 after construction.
		''' </summary>
		Private _Band1UpperLimit As Integer
		Private _Band2UpperLimit As Integer
		Private _Band3UpperLimit As Integer
		Private _ActivityRateChargeBasis As String
		''' <summary>
		''' The four name fields start as Nothing, not "". In VB the &amp; operator treats Nothing
		''' as an empty string, so FirstName &amp; " " &amp; LastName gives " " when neither name
		''' has been set.
		''' </summary>
		Private _FirstName As String
		Private _LastName As String
		Private _BookerFirstName As String
		Private _BookerLastName As String
		Private _ServiceType As System.Guid
		Private _ActivityRate1Dsc As String
		Private _Term1Sessions As Integer
		Private _Term2Sessions As Integer
		Private _Term3Sessions As Integer
		Private _Term4Sessions As Integer
		Private _Term5Sessions As Integer
		Private _Term6Sessions As Integer
		''' <summary>
		''' A Byte holds only 0 to 255. A wider value must be converted before assignment, and VB's
		''' checked conversion of an out-of-range value such as 300 throws an OverflowException.
		''' </summary>
		Private _ServiceTypeCategory As Byte
	#End Region


	#Region "Properties"
		''' <summary>
		''' DataMember sits on the properties, not the fields, so the serialized member names are
		''' the property names. The underscore-prefixed backing fields never appear in serialized
		''' output.
		''' </summary>
		<DataMember()>
		Public Property ContactID() As System.Guid
			Get
				Return Me._ContactID
			End Get
			Set
				' The setter overwrites the GUID generated by the constructor without any check,
				' so assigning Guid.Empty here is accepted as is.
				Me._ContactID = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityGroupDsc() As String
			Get
				Return Me._ActivityGroupDsc
			End Get
			Set
				Me._ActivityGroupDsc = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityGroup() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityGroup
			End Get
			Set
				Me._ActivityGroup = Value
			End Set
		End Property

		<DataMember()>
		Public Property Title() As String
			Get
				Return Me._Title
			End Get
			Set
				Me._Title = Value
			End Set
		End Property

		<DataMember()>
		Public Property DescriptionDetail() As String
			Get
				Return Me._DescriptionDetail
			End Get
			Set
				Me._DescriptionDetail = Value
			End Set
		End Property

		<DataMember()>
		Public Property ProspectusItem() As System.Guid
			Get
				Return Me._ProspectusItem
			End Get
			Set
				Me._ProspectusItem = Value
			End Set
		End Property


		<DataMember()>
		Public Property MaximumFrequencyUnit() As Integer
			Get
				Return Me._MaximumFrequencyUnit
			End Get
			Set
				Me._MaximumFrequencyUnit = Value
			End Set
		End Property

		<DataMember()>
		Public Property MinimumFrequencyUnit() As Integer
			Get
				Return Me._MinimumFrequencyUnit
			End Get
			Set
				Me._MinimumFrequencyUnit = Value
			End Set
		End Property

		<DataMember()>
		Public Property AgeFrom() As Integer
			Get
				Return Me._AgeFrom
			End Get
			Set
				Me._AgeFrom = Value
			End Set
		End Property

		<DataMember()>
		Public Property AgeTo() As Integer
			Get
				Return Me._AgeTo
			End Get
			Set
				Me._AgeTo = Value
			End Set
		End Property

		<DataMember()>
		Public Property TeacherID() As System.Nullable(Of System.Guid)
			Get
				Return Me._TeacherID
			End Get
			Set
				Me._TeacherID = Value
			End Set
		End Property


		<DataMember()>
		Public Property Frequency() As Integer
			Get
				Return Me._Frequency
			End Get
			Set
				Me._Frequency = Value
			End Set
		End Property

		<DataMember()>
		Public Property Status() As String
			Get
				Return Me._Status
			End Get
			Set
				Me._Status = Value
			End Set
		End Property

		<DataMember()>
		Public Property Notes() As String
			Get
				Return Me._Notes
			End Get
			Set
				Me._Notes = Value
			End Set
		End Property

		<DataMember()>
		Public Property AcademicYear() As System.Guid
			Get
				Return Me._AcademicYear
			End Get
			Set
				Me._AcademicYear = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate() As System.Guid
			Get
				Return Me._ActivityRate
			End Get
			Set
				Me._ActivityRate = Value
			End Set
		End Property

		<DataMember()>
		Public Property TermRequired1() As Boolean
			Get
				Return Me._TermRequired1
			End Get
			Set
				Me._TermRequired1 = Value
			End Set
		End Property

		<DataMember()>
		Public Property TermRequired2() As Boolean
			Get
				Return Me._TermRequired2
			End Get
			Set
				Me._TermRequired2 = Value
			End Set
		End Property

		<DataMember()>
		Public Property TermRequired3() As Boolean
			Get
				Return Me._TermRequired3
			End Get
			Set
				Me._TermRequired3 = Value
			End Set
		End Property


		<DataMember()>
		Public Property TermRequired4() As Boolean
			Get
				Return Me._TermRequired4
			End Get
			Set
				Me._TermRequired4 = Value
			End Set
		End Property


		<DataMember()>
		Public Property TermRequired5() As Boolean
			Get
				Return Me._TermRequired5
			End Get
			Set
				Me._TermRequired5 = Value
			End Set
		End Property

		<DataMember()>
		Public Property TermRequired6() As Boolean
			Get
				Return Me._TermRequired6
			End Get
			Set
				Me._TermRequired6 = Value
			End Set
		End Property


		''' <summary>
		''' Reading FromDate.Value while it holds Nothing throws an InvalidOperationException. Use
		''' HasValue or GetValueOrDefault to read it when it may be unset.
		''' </summary>
		<DataMember()>
		Public Property FromDate() As System.Nullable(Of Date)
			Get
				Return Me._FromDate
			End Get
			Set
				Me._FromDate = Value
			End Set
		End Property

		<DataMember()>
		Public Property Quantity() As Integer
			Get
				Return Me._Quantity
			End Get
			Set
				Me._Quantity = Value
			End Set
		End Property

		<DataMember()>
		Public Property Duration() As Integer
			Get
				Return Me._Duration
			End Get
			Set
				Me._Duration = Value
			End Set
		End Property

		''' <summary>
		''' ServiceRequest is a plain Guid, so an unset request is indistinguishable from one that
		''' was explicitly assigned Guid.Empty.
		''' </summary>
		<DataMember()>
		Public Property ServiceRequest() As System.Guid
			Get
				Return Me._ServiceRequest
			End Get
			Set
				Me._ServiceRequest = Value
			End Set
		End Property

		<DataMember()>
		Public Property DateApprovedByTeacher() As System.Nullable(Of Date)
			Get
				Return Me._DateApprovedByTeacher
			End Get
			Set
				Me._DateApprovedByTeacher = Value
			End Set
		End Property

		<DataMember()>
		Public Property Prospectus() As System.Nullable(Of System.Guid)
			Get
				Return Me._Prospectus
			End Get
			Set
				Me._Prospectus = Value
			End Set
		End Property

		<DataMember()>
		Public Property ProspectusDsc() As String
			Get
				Return Me._ProspectusDsc
			End Get
			Set
				Me._ProspectusDsc = Value
			End Set
		End Property

		<DataMember()>
		Public Property StartDateOption() As Integer
			Get
				Return Me._StartDateOption
			End Get
			Set
				Me._StartDateOption = Value
			End Set
		End Property

		
		<DataMember()>
		Public Property ActivityDsc() As String
			Get
				Return Me._ActivityDsc
			End Get
			Set
				Me._ActivityDsc = Value
			End Set
		End Property

		<DataMember()>
		Public Property Activity() As System.Nullable(Of System.Guid)
			Get
				Return Me._Activity
			End Get
			Set
				Me._Activity = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate1() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityRate1
			End Get
			Set
				Me._ActivityRate1 = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate2() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityRate2
			End Get
			Set
				Me._ActivityRate2 = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate3() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityRate3
			End Get
			Set
				Me._ActivityRate3 = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate4() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityRate4
			End Get
			Set
				Me._ActivityRate4 = Value
			End Set
		End Property


		<DataMember()>
		Public Property ActivityRateCharge() As System.Nullable(Of System.Guid)
			Get
				Return Me._ActivityRateCharge
			End Get
			Set
				Me._ActivityRateCharge = Value
			End Set
		End Property

		''' <summary>
		''' Charge has no Band1 prefix, unlike the three other band charges. The class attaches no
		''' meaning to that difference and only stores the value.
		''' </summary>
		<DataMember()>
		Public Property Charge() As Decimal
			Get
				Return Me._Charge
			End Get
			Set
				Me._Charge = Value
			End Set
		End Property

		<DataMember()>
		Public Property Band2Charge() As Decimal
			Get
				Return Me._Band2Charge
			End Get
			Set
				Me._Band2Charge = Value
			End Set
		End Property

		<DataMember()>
		Public Property Band3Charge() As Decimal
			Get
				Return Me._Band3Charge
			End Get
			Set
				Me._Band3Charge = Value
			End Set
		End Property


		<DataMember()>
		Public Property Band4Charge() As Decimal
			Get
				Return Me._Band4Charge
			End Get
			Set
				Me._Band4Charge = Value
			End Set
		End Property

		<DataMember()>
		Public Property Band1UpperLimit() As Integer
			Get
				Return Me._Band1UpperLimit
			End Get
			Set
				Me._Band1UpperLimit = Value
			End Set
		End Property

		<DataMember()>
		Public Property Band2UpperLimit() As Integer
			Get
				Return Me._Band2UpperLimit
			End Get
			Set
				Me._Band2UpperLimit = Value
			End Set
		End Property

		<DataMember()>
		Public Property Band3UpperLimit() As Integer
			Get
				Return Me._Band3UpperLimit
			End Get
			Set
				Me._Band3UpperLimit = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRateChargeBasis() As String
			Get
				Return Me._ActivityRateChargeBasis
			End Get
			Set
				Me._ActivityRateChargeBasis = Value
			End Set
		End Property

		<DataMember()>
		Public Property FirstName() As String
			Get
				Return Me._FirstName
			End Get
			Set
				Me._FirstName = Value
			End Set
		End Property

		<DataMember()>
		Public Property LastName() As String
			Get
				Return Me._LastName
			End Get
			Set
				Me._LastName = Value
			End Set
		End Property

		<DataMember()>
		Public Property BookerFirstName() As String
			Get
				Return Me._BookerFirstName
			End Get
			Set
				Me._BookerFirstName = Value
			End Set
		End Property

		<DataMember()>
		Public Property BookerLastName() As String
			Get
				Return Me._BookerLastName
			End Get
			Set
				Me._BookerLastName = Value
			End Set
		End Property


		''' <summary>
		''' ServiceType is a plain Guid, while ServiceTypeCategory below is a separate Byte. The
		''' class keeps the two independent.
		''' </summary>
		<DataMember()>
		Public Property ServiceType() As System.Guid
			Get
				Return Me._ServiceType
			End Get
			Set
				Me._ServiceType = Value
			End Set
		End Property

		<DataMember()>
		Public Property ActivityRate1Dsc() As String
			Get
				Return Me._ActivityRate1Dsc
			End Get
			Set
				Me._ActivityRate1Dsc = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term1Sessions() As Integer
			Get
				Return Me._Term1Sessions
			End Get
			Set
				Me._Term1Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term2Sessions() As Integer
			Get
				Return Me._Term2Sessions
			End Get
			Set
				Me._Term2Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term3Sessions() As Integer
			Get
				Return Me._Term3Sessions
			End Get
			Set
				Me._Term3Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term4Sessions() As Integer
			Get
				Return Me._Term4Sessions
			End Get
			Set
				Me._Term4Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term5Sessions() As Integer
			Get
				Return Me._Term5Sessions
			End Get
			Set
				Me._Term5Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property Term6Sessions() As Integer
			Get
				Return Me._Term6Sessions
			End Get
			Set
				Me._Term6Sessions = Value
			End Set
		End Property

		<DataMember()>
		Public Property ServiceTypeCategory() As Byte
			Get
				Return Me._ServiceTypeCategory
			End Get
			Set
				Me._ServiceTypeCategory = Value
			End Set
		End Property


	#End Region


	#Region "Constructors"
		''' <summary>
		''' Values are assigned through the properties rather than the fields, so the setters run
		''' for each one. Most lines restate the CLR default, but ContactID and four of the strings
		''' do not. DataContractSerializer builds objects without calling this constructor, so a
		''' deserialized instance whose data omits a member keeps the CLR default instead: Nothing
		''' for a string and Guid.Empty for ContactID.
		''' </summary>
		Public Sub New()
			' Guid.NewGuid is called on every construction, so each instance starts with a
			' distinct ContactID.
			Me.ContactID = System.Guid.NewGuid()
			Me.ActivityGroupDsc = Nothing
			Me.ActivityGroup = Nothing
			' Title, Status, Notes and ActivityDsc start as "", while every other string starts as
			' Nothing. String.IsNullOrEmpty treats both starting states as empty.
			Me.Title = ""
			Me.DescriptionDetail = Nothing
			Me.ProspectusItem = System.Guid.Empty
			Me.MaximumFrequencyUnit = 0
			Me.MinimumFrequencyUnit = 0
			Me.AgeFrom = 0
			Me.AgeTo = 0
			Me.TeacherID = Nothing
			Me.Frequency = 0
			Me.Status = ""
			Me.Notes = ""
			Me.AcademicYear = System.Guid.Empty
			Me.ActivityRate = System.Guid.Empty
			Me.TermRequired1 = False
			Me.TermRequired2 = False
			Me.TermRequired3 = False
			Me.TermRequired4 = False
			Me.TermRequired5 = False
			Me.TermRequired6 = False
			' Assigning Nothing to a Nullable(Of Date) or Nullable(Of Guid) leaves it with
			' HasValue False. It does not store a zero date or Guid.Empty.
			Me.FromDate = Nothing
			Me.Quantity = 0
			Me.Duration = 0
			Me.ServiceRequest = System.Guid.Empty
			Me.DateApprovedByTeacher = Nothing
			Me.Prospectus = Nothing
			Me.ProspectusDsc = Nothing
			Me.StartDateOption = 0
			Me.ActivityDsc = ""
			Me.Activity = Nothing
			Me.ActivityRate1 = Nothing
			Me.ActivityRate2 = Nothing
			Me.ActivityRate3 = Nothing
			Me.ActivityRate4 = Nothing
			Me.ActivityRateCharge = Nothing
			' The D suffix makes each literal a Decimal, so the charges start at exactly zero with
			' no conversion from a Double.
			Me.Charge = 0D
			Me.Band2Charge = 0D
			Me.Band3Charge = 0D
			Me.Band4Charge = 0D
			Me.Band1UpperLimit = 0
			Me.Band2UpperLimit = 0
			Me.Band3UpperLimit = 0
			Me.ActivityRateChargeBasis = Nothing
			Me.FirstName = Nothing
			Me.LastName = Nothing
			Me.BookerFirstName = Nothing
			Me.BookerLastName = Nothing
			Me.ServiceType = System.Guid.Empty
			Me.ActivityRate1Dsc = Nothing
			Me.Term1Sessions = 0
			Me.Term2Sessions = 0
			Me.Term3Sessions = 0
			Me.Term4Sessions = 0
			Me.Term5Sessions = 0
			Me.Term6Sessions = 0
			' The literal 0 fits in the Byte range, so this conversion cannot overflow.
			' ServiceTypeCategory therefore starts at its lowest possible value.
			Me.ServiceTypeCategory = 0
		End Sub
	#End Region


End Class
