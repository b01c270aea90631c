' Declares lookup and schedule-mode enums nested in ActivityPlanViewModel, plus two bindable
' summary view models, one for a teacher contract and one for an activity plan. Each summary class
' keeps private backing fields that are written only through its property setters. Each setter
' calls the inherited ChangePropertyValue and raises PropertyChanged only when that call returns
' True. Label, formatted and visibility properties are not stored: they are recomputed from the
' stored values or from XperiosLanguage on every read.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class ActivityPlanViewModel


#Region " Enums "

	''' <summary>
	''' Members take implicit values 0 through 5 in declaration order, so inserting or reordering a
	''' member renumbers every member after it.
	''' </summary>
	Public Enum VMActivityPlanListLookupEnum
		TaskResult
		RegisterKey
		LeaveReason
		AcademicYearTerm
		Teacher
		TeacherContract
	End Enum

	Public Enum ScheduleModeEnum
		ViewMode
		EditMode
		''' <summary>
		''' ActivityView is an alias holding the same value as ViewMode (0), so the two always
		''' compare equal and cannot be told apart at run time.
		''' </summary>
		ActivityView = ViewMode
	End Enum

#End Region

End Class

''' <summary>
''' Flat set of contract figures with one backing field per stored property; nothing here loads or
''' validates them, and callers fill them in through the setters.
''' </summary>
Public Class TeacherContractSummaryViewModel
	Inherits BaseViewModel

#Region " Private Variables "

	''' <summary>
	''' Nullable, so this field can hold Nothing as well as a Guid.
	''' </summary>
	Private m_TeacherContract As Guid?
	Private m_TeacherContractDsc As String
	Private m_ContractBasis As Integer
	Private m_Duration As Integer
	Private m_ConfirmedDuration As Integer
	Private m_AllocatedFTE As Decimal
	Private m_ActualFTE As Decimal
	Private m_Cost As Decimal
	Private m_ProgrammedHours As Integer
	Private m_NoOfWeeks As Integer

#End Region

#Region " Public Properties "

	Public Property TeacherContract As Guid?
		Get
			Return m_TeacherContract
		End Get
		Set(value As Guid?)
			' PropertyChanged is raised only when ChangePropertyValue returns True; when it
			' returns False, bound views get no notification.
			If Me.ChangePropertyValue(m_TeacherContract, value, "") Then
				RaisePropertyChanged("TeacherContract")
			End If
		End Set
	End Property

	Public Property TeacherContractDsc As String
		Get
			Return m_TeacherContractDsc
		End Get
		Set(value As String)
			If Me.ChangePropertyValue(m_TeacherContractDsc, value, "") Then
				RaisePropertyChanged("TeacherContractDsc")
			End If
		End Set
	End Property

	''' <summary>
	''' Each read performs a fresh language lookup under the key "TeacherContract"; the result is
	''' not cached.
	''' </summary>
	Public ReadOnly Property TeacherContract_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
		End Get
	End Property

	Public Property ContractBasis As Integer
		Get
			Return m_ContractBasis
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_ContractBasis, value, "") Then
				' FTE_Visible and Cost_Visible have no setters and derive from ContractBasis, so
				' raising them here is the only way a bound view learns they changed.
				RaisePropertyChanged("ContractBasis")
				RaisePropertyChanged("FTE_Visible")
				RaisePropertyChanged("Cost_Visible")
			End If
		End Set
	End Property

	Public Property Duration As Integer
		Get
			Return m_Duration
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_Duration, value, "") Then
				RaisePropertyChanged("Duration")
			End If
		End Set
	End Property

	Public ReadOnly Property Duration_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Duration", "Duration")
		End Get
	End Property

	''' <summary>
	''' Recomputed from Duration on every read.
	''' </summary>
	Public ReadOnly Property Duration_Formatted As String
		Get
			Return Global.Tortenix.Xperios.Core.CoreFunctions.MinutesAsHoursAndMinutes(Duration)
		End Get
	End Property

	''' <summary>
	''' Kept separately from Duration, with its own label and formatted text.
	''' </summary>
	Public Property ConfirmedDuration As Integer
		Get
			Return m_ConfirmedDuration
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_ConfirmedDuration, value, "") Then
				RaisePropertyChanged("ConfirmedDuration")
			End If
		End Set
	End Property

	Public ReadOnly Property ConfirmedDuration_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Confirmed", "Confirmed")
		End Get
	End Property

	Public ReadOnly Property ConfirmedDuration_Formatted As String
		Get
			Return Global.Tortenix.Xperios.Core.CoreFunctions.MinutesAsHoursAndMinutes(ConfirmedDuration)
		End Get
	End Property

	Public Property AllocatedFTE As Decimal
		Get
			Return m_AllocatedFTE
		End Get
		Set(value As Decimal)
			If Me.ChangePropertyValue(m_AllocatedFTE, value, "") Then
				RaisePropertyChanged("AllocatedFTE")
			End If
		End Set
	End Property

	Public ReadOnly Property AllocatedFTE_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("AllocatedFTE", "AllocatedFTE")
		End Get
	End Property

	Public Property ActualFTE As Decimal
		Get
			Return m_ActualFTE
		End Get
		Set(value As Decimal)
			If Me.ChangePropertyValue(m_ActualFTE, value, "") Then
				RaisePropertyChanged("ActualFTE")
			End If
		End Set
	End Property

	Public ReadOnly Property ActualFTE_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("ActualFTE", "Actual FTE")
		End Get
	End Property

	''' <summary>
	''' True only when ContractBasis is exactly 1; for example, 0 or 2 give False.
	''' </summary>
	Public ReadOnly Property FTE_Visible As Boolean
		Get
			Return ContractBasis = 1
		End Get
	End Property

	Public Property Cost As Decimal
		Get
			Return m_Cost
		End Get
		Set(value As Decimal)
			If Me.ChangePropertyValue(m_Cost, value, "") Then
				RaisePropertyChanged("Cost")
			End If
		End Set
	End Property

	Public ReadOnly Property Cost_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Cost", "Cost")
		End Get
	End Property

	''' <summary>
	''' Exact complement of FTE_Visible: for any ContractBasis value, exactly one of the two
	''' properties is True.
	''' </summary>
	Public ReadOnly Property Cost_Visible As Boolean
		Get
			Return Not (ContractBasis = 1)
		End Get
	End Property

	''' <summary>
	''' A plain Integer with no formatted or label companion, unlike Duration.
	''' </summary>
	Public Property ProgrammedHours As Integer
		Get
			Return m_ProgrammedHours
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_ProgrammedHours, value, "") Then
				RaisePropertyChanged("ProgrammedHours")
			End If
		End Set
	End Property

	Public Property NoOfWeeks As Integer
		Get
			Return m_NoOfWeeks
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_NoOfWeeks, value, "") Then
				RaisePropertyChanged("NoOfWeeks")
			End If
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Holds only a duration and a confirmed duration, with the same label and formatting members as
''' TeacherContractSummaryViewModel but no contract, FTE or cost data.
''' </summary>
Public Class ActivityPlanSummaryViewModel
	Inherits BaseViewModel

#Region " Private Variables "

	Private m_Duration As Integer
	Private m_ConfirmedDuration As Integer

#End Region

#Region " Public Properties "

	Public Property Duration As Integer
		Get
			Return m_Duration
		End Get
		Set(value As Integer)
			' Follows the same ChangePropertyValue rule as the contract summary: notification is
			' raised only when the call returns True.
			If Me.ChangePropertyValue(m_Duration, value, "") Then
				RaisePropertyChanged("Duration")
			End If
		End Set
	End Property

	Public ReadOnly Property Duration_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Duration", "Duration")
		End Get
	End Property

	Public ReadOnly Property Duration_Formatted As String
		Get
			Return Global.Tortenix.Xperios.Core.CoreFunctions.MinutesAsHoursAndMinutes(Duration)
		End Get
	End Property

	Public Property ConfirmedDuration As Integer
		Get
			Return m_ConfirmedDuration
		End Get
		Set(value As Integer)
			If Me.ChangePropertyValue(m_ConfirmedDuration, value, "") Then
				RaisePropertyChanged("ConfirmedDuration")
			End If
		End Set
	End Property

	Public ReadOnly Property ConfirmedDuration_Label As String
		Get
			Return XperiosLanguage.GetLanguageString("Confirmed", "Confirmed")
		End Get
	End Property

	''' <summary>
	''' Recomputed from ConfirmedDuration on every read.
	''' </summary>
	Public ReadOnly Property ConfirmedDuration_Formatted As String
		Get
			Return Global.Tortenix.Xperios.Core.CoreFunctions.MinutesAsHoursAndMinutes(ConfirmedDuration)
		End Get
	End Property

#End Region

End Class
