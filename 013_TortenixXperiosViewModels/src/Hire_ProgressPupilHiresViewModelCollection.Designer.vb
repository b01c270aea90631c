Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.ClientEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.FieldEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ModelEnums

Public Class Hire_ProgressPupilHiresViewModelCollection
	Inherits ListBaseViewModelCollection(Of Hire_ProgressPupilHiresViewModel)

	Public Sub New()
		MyBase.New()
		Me.IsDependancyViewModel = False
		Me.InitialiseViewModel()
	End Sub

	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = False
		Me.InitialiseViewModel()
	End Sub

	Public Shadows Function Add(ByVal Hire_ProgressPupilHiresModel As Hire_ProgressPupilHiresModel) As Hire_ProgressPupilHiresViewModel
		Return New Hire_ProgressPupilHiresViewModel(Me, True) With {.ItemModel = Hire_ProgressPupilHiresModel}
	End Function

	Public ReadOnly Property AcademicYear_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("AcademicYear", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("AcademicYearTerm", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property BusinessName_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("BusinessName", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property BusinessTelNo_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("BusinessTelNo", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property Debtor_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("Debtor", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property DebtorEmail_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("DebtorEmail", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property DebtorFirstName_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("DebtorFirstName", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property DebtorLastName_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("DebtorLastName", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property DebtorTitle_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("DebtorTitle", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property FirstName_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("FirstName", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property FromEmail_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("FromEmail", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property HireID_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("HireID", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property ProgressActivitiesAutomatically_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("ProgressActivitiesAutomatically", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property ProgressActivitiesDiscountsReApply_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("ProgressActivitiesDiscountsReApply", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property PupilID_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("PupilID", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property PupilSchoolYear_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("PupilSchoolYear", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property Remission_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("Remission", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("Remission", "Remission")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property ReplyEmail_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("ReplyEmail", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property ResourceGroupDsc_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("ResourceGroupDsc", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property ServiceType_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("ServiceType", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property StartAcademicYear_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("StartAcademicYear", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
			End If
			Return ColDesc
		End Get
	End Property

	Public ReadOnly Property Subsidy_ColLabel As String
		Get
			Dim ColDesc As String = ""
			If Not (Me.UserGetLabelDsc("Subsidy", ColDesc)) Then
				ColDesc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
			End If
			Return ColDesc
		End Get
	End Property

	Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Hire_ProgressPupilHiresModel))
		Dim reply As ServerModelListReplyContext(Of Hire_ProgressPupilHiresModel) = Await (New HireProxy(Me.UseMaster, False)).ProgressPupilHiresAsync()
		Await Me.LoadListAsync(reply)
		Return reply
	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Hire_ProgressPupilHiresModel)) As Task
		If (ServerReply.Success) Then
			Me.VmList.Clear()
			For Each m As Hire_ProgressPupilHiresModel In ServerReply.ModelList
				Await (New Hire_ProgressPupilHiresViewModel(Me, True) With {.ItemModel = m}).InitialiseDataloadAsync()
			Next
			Me.RaisePropertyChanged("VmList")
		End If
		Me.RefreshCollectionList(SetCurrentRecordEnum.CurrentRow)
	End Function

End Class
