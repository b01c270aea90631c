' Holds one prospectus item row as a flat set of properties marked for data contract
' serialization. These include Guid references (Guid? where a value may be absent), flags, age and
' school-year bounds, frequency limits, per-term session counts and descriptive text columns. It
' derives from BaseModel and implements ILKRowBaseModel. The interface's ID is computed from
' ProspectusItem rather than stored, and its Archive flag is an ordinary settable property.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKProspectusItemModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Constructors"

	''' <summary>
	''' The constructor does no work, so each String and Guid? property starts as Nothing and each
	''' numeric or Boolean property starts as zero or False until a caller assigns it.
	''' </summary>
	Public Sub New()

	End Sub


#End Region

#Region "Properties"

	''' <summary>
	''' ProspectusItemModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property ProspectusItem As Guid

	<DataMember()> _
	Public Property Prospectus As Guid?

	<DataMember()> _
	Public Property VenueID As Guid?

	<DataMember()> _
	Public Property ServiceType As Guid

	<DataMember()> _
	Public Property HireAvailable As Boolean

	<DataMember()> _
	Public Property AdditionalInformationForm As Guid?

	<DataMember()> _
	Public Property HireInformationForm As Guid?

	<DataMember()> _
	Public Property RequestCurrentLevel As Boolean

	''' <summary>
	''' Byte holds only 0 through 255, so both age bounds must fit that range, and nothing in this
	''' class compares AgeFrom with AgeTo.
	''' </summary>
	<DataMember()> _
	Public Property AgeFrom As Byte

	<DataMember()> _
	Public Property AgeTo As Byte

	<DataMember()> _
	Public Property FromSchoolYear As Integer

	<DataMember()> _
	Public Property ToSchoolYear As Integer

	<DataMember()> _
	Public Property TeacherID As Guid?

	<DataMember()> _
	Public Property Activity As Guid?

	<DataMember()> _
	Public Property ResourceGroup As Guid?

	''' <summary>
	''' The four rate slots are independent optional references; any of them can be Nothing
	''' regardless of the others.
	''' </summary>
	<DataMember()> _
	Public Property ActivityRate1 As Guid?

	<DataMember()> _
	Public Property ActivityRate2 As Guid?

	<DataMember()> _
	Public Property ActivityRate3 As Guid?

	<DataMember()> _
	Public Property ActivityRate4 As Guid?

	<DataMember()> _
	Public Property VATCode As Guid

	''' <summary>
	''' Frequency is a Byte, while the minimum and maximum frequency units below are Integers, so
	''' they are not limited to the same range.
	''' </summary>
	<DataMember()> _
	Public Property Frequency As Byte

	<DataMember()> _
	Public Property MinimumFrequencyUnit As Integer

	<DataMember()> _
	Public Property MaximumFrequencyUnit As Integer

	<DataMember()> _
	Public Property ActivityPlan As Guid?

	<DataMember()> _
	Public Property TeacherApprovalRequired As Boolean

	<DataMember()> _
	Public Property LinkedToTerms As Boolean

	''' <summary>
	''' The six term session counts are separate Integers that default to 0 when unset.
	''' </summary>
	<DataMember()> _
	Public Property Term1Sessions As Integer

	<DataMember()> _
	Public Property Term2Sessions As Integer

	<DataMember()> _
	Public Property Term3Sessions As Integer

	<DataMember()> _
	Public Property Term4Sessions As Integer

	<DataMember()> _
	Public Property Term5Sessions As Integer

	<DataMember()> _
	Public Property Term6Sessions As Integer

	<DataMember()> _
	Public Property MoreInfoURL As String

	''' <summary>
	''' ProspectusItemViewModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property ServiceTypeDsc As String

	<DataMember()> _
	Public Property ServiceTypeCategory As Byte

	<DataMember()> _
	Public Property ProspectusItemLanguage As Guid

	<DataMember()> _
	Public Property Language As Guid

	<DataMember()> _
	Public Property Title As String

	<DataMember()> _
	Public Property DescriptionDetail As String

	<DataMember()> _
	Public Property FirstName As String

	<DataMember()> _
	Public Property LastName As String

	<DataMember()> _
	Public Property AdditionalInfoFormDsc As String

	<DataMember()> _
	Public Property HireInfoFormDsc As String

	<DataMember()> _
	Public Property ActivityPlanDsc As String

	''' <summary>
	''' ILKRowBaseModel Entity Properties
	''' </summary>
	<DataMember()> _
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID has no backing field and no DataMember attribute, so it is not serialized as a member of
	''' its own. It always reflects the current ProspectusItem, so assigning a new ProspectusItem
	''' changes ID too.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ProspectusItem
		End Get
	End Property

#End Region

End Class
