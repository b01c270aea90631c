' Wraps one fee-calculation term row model so it can be bound to a screen. Each data property
' reads from and writes to ItemModel, which is the base ItemModelBase cast to the row type.
' Setters pass changes through ChangePropertyValue and raise PropertyChanged only when it returns
' True; date setters also raise the matching _Formatted name. The label, tooltip and visibility
' companions check user overrides first, then fall back to language strings or ViewMode rules. In
' design mode the getters return fixed samples, and the constructor skips linking the item to a
' parent collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Instances are normally created by the collection's LoadListAsync, which sets ItemModel after the
''' constructor has run. Until ItemModel is set, getters return type defaults and setters do
''' nothing.
''' </summary>
Public Class GroupMember_FeeCalculation_TermNoViewModel

	Inherits ListItemBaseViewModel

	'***************************************************************************************************************************************************
	'* GroupMember_FeeCalculation_TermNoViewModel - Constructors
	'***************************************************************************************************************************************************

	Public Sub New(ByVal ParentCollection As GroupMember_FeeCalculation_TermNoViewModelCollection,
				   ByVal Attach As Boolean)

		'**************************************************************************************************
		' <new>
		' Summary:
		'	Creates a ViewModel instance
		'	
		' Arguments:
		' ParentCollection	-	Collection ViewModel
		' Attach			-	Should the item be added to the list
		'
		' Returns:
		'	New instance
		'
		' </new>
		'**************************************************************************************************

		'Dependancy injection setup
		If Bootstrapper.IsDesignMode = False Then
			' ParentListCollection has to be assigned before the Attach step, because
			' ParentCollection reads it. When Attach is True the item adds itself to the parent's
			' VmList, so the caller does not need to add it.
			Me.ParentListCollection = ParentCollection
			Me.Attached = Attach

			If Attach Then
				Me.ParentCollection.VmList.Add(Me)
			End If

		End If

		' These two lines run in design mode too. ItemTypeDsc is set before InitialiseViewModel
		' even when there is no parent. When the item is built with an object initializer,
		' ItemModel is still unset at this point.
		Me.ItemTypeDsc = "GroupMember_FeeCalculation_TermNos"
		InitialiseViewModel()

	End Sub

#Region "Properties"

	Public ReadOnly Property ParentCollection As GroupMember_FeeCalculation_TermNoViewModelCollection
		Get
			' Casts the base's ParentListCollection back to this item's collection type. The
			' constructor leaves it unassigned in design mode.
			Return CType(Me.ParentListCollection, GroupMember_FeeCalculation_TermNoViewModelCollection)
		End Get
	End Property

	Public Property ItemModel As GroupMember_FeeCalculation_TermNoModel
		Get
			' ItemModelBase is the only store, and every data property below goes through this
			' cast. CType throws if the base holds a model of another type.
			Return CType(Me.ItemModelBase, GroupMember_FeeCalculation_TermNoModel)
		End Get
		Set(ByVal value As GroupMember_FeeCalculation_TermNoModel)
			Me.ItemModelBase = value
		End Set
	End Property

	<VSEditor("tblAcademicYear", "AcademicYearNo")>
	Public Property AcademicYearNo As Integer
		Get
			' Design-time sample, so the designer has a nonzero year to show.
			If Bootstrapper.IsDesignMode = True Then
				Return 1
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.AcademicYearNo
			Else
				' Nothing converts to 0 for Integer, so with no model this reads as 0.
				' AcademicYearNo_Visible then hides it in View mode.
				Return Nothing
			End If
		End Get
		Set(value As Integer)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.AcademicYearNo
				' The model property is passed in with the new value and the property name. The
				' notification fires only when ChangePropertyValue reports True, so an unchanged
				' value raises nothing.
				If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.AcademicYearNo, value, "AcademicYearNo") = True Then
					RaisePropertyChanged("AcademicYearNo")
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property AcademicYearNo_Label As String
		Get
			Dim CustomLabel As String = ""
			' UserGetLabelDsc fills CustomLabel and returns True when a user label applies. On
			' False, the language lookup supplies the text, using the English default given here
			' as its fallback.
			If UserGetLabelDsc("AcademicYearNo", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearNo_Visible As Boolean
		Get
			' A Hide or Show result from the user check decides the answer outright. Notspecified
			' defers to ViewMode, and any other result hides the field.
			Select Case Me.UserCodeCheckVisibility("AcademicYearNo")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' In View mode a year number of zero counts as empty and is hidden. In
							' every other mode the field shows whatever its value.
							If Me.AcademicYearNo = 0 Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property AcademicYearNo_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("AcademicYearNo")
			' VB string equality treats Nothing as equal to "", so a missing or blank user tooltip
			' both fall back to the language string.
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
	Public Property AcademicYearTerm As Guid
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.AcademicYearTerm
			Else
				' With no model, the Guid default is returned.
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.AcademicYearTerm
				' Same gated update as AcademicYearNo: only a change reported by
				' ChangePropertyValue raises the notification.
				If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AcademicYearTerm, value, "AcademicYearTerm") = True Then
					RaisePropertyChanged("AcademicYearTerm")
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property AcademicYearTerm_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("AcademicYearTerm", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_Visible As Boolean
		Get
			' Same Hide/Show/Notspecified dispatch as the other fields, but with a different
			' Notspecified branch.
			Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike most fields, there is no View-mode emptiness test here. With
					' Notspecified, the term is shown in every view mode.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property AcademicYearTerm_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("AcademicYearTerm")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
	Public Property AcademicYearTermDsc As String
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return "(AcademicYearTermDsc Value)"
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.AcademicYearTermDsc
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing value is ignored, so the setter cannot clear the description to Nothing.
			' An empty string still goes through to ChangePropertyValue.
			If value IsNot Nothing Then
				If Not Me.ItemModel Is Nothing Then
					Dim CurrentValue = Me.ItemModel.AcademicYearTermDsc
					If Me.ChangePropertyValue(Of String)(Me.ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") = True Then
						RaisePropertyChanged("AcademicYearTermDsc")
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property AcademicYearTermDsc_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("AcademicYearTermDsc", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYearTermDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("AcademicYearTermDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' Comparing with "" is also True for Nothing. So in View mode the
							' description is hidden both when it is blank and when there is no
							' model.
							If Me.AcademicYearTermDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property AcademicYearTermDsc_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("AcademicYearTermDsc")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	Public ReadOnly Property BreakFromDate_Formatted As String
		Get
			Dim CustomValue As String = ""
			' When UserGetFormattedValue returns True, its CustomValue is used as is and the date
			' is not formatted here.
			If Me.UserGetFormattedValue("BreakFromDate", CustomValue) = False Then
				' With no user format, a date that is present is formatted using the UI culture's
				' month names. For example, 1 January 2000 under an English culture gives
				' 01-Jan-00.
				If Me.BreakFromDate.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.BreakFromDate)
				Else
					' No date and no user format: returns CustomValue as UserGetFormattedValue
					' left it, which starts out as an empty string.
					Return CustomValue
				End If
			Else
				Return CustomValue
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "BreakFromDate")>
	Public Property BreakFromDate As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				' CDate parses this text using the current culture, giving a sample date for the
				' designer.
				Return CDate("01-Jan-2000")
			ElseIf Not Me.ItemModel Is Nothing Then
				If Me.ItemModel.BreakFromDate.HasValue = True Then
					Return Me.ItemModel.BreakFromDate
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.BreakFromDate

				' Both names are raised so that bindings to the formatted text refresh along with
				' the raw date.
				If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.BreakFromDate, value, "BreakFromDate") = True Then
					RaisePropertyChanged("BreakFromDate")
					RaisePropertyChanged("BreakFromDate_Formatted")
				End If

			End If
		End Set
	End Property

	Public ReadOnly Property BreakFromDate_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("BreakFromDate", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("BreakFromDate", "Break From Date")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property BreakFromDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("BreakFromDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' A nullable date with no value tests as Nothing, so an unset break
							' start is hidden in View mode.
							If Me.BreakFromDate Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property BreakFromDate_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("BreakFromDate")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("BreakFromDate_ToolTip", "Enter Break From Date")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	Public ReadOnly Property BreakToDate_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Me.UserGetFormattedValue("BreakToDate", CustomValue) = False Then
				' Same rule as BreakFromDate_Formatted: only a present date is formatted;
				' otherwise CustomValue is returned.
				If Me.BreakToDate.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.BreakToDate)
				Else
					Return CustomValue
				End If
			Else
				Return CustomValue
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "BreakToDate")>
	Public Property BreakToDate As Date?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf Not Me.ItemModel Is Nothing Then
				If Me.ItemModel.BreakToDate.HasValue = True Then
					Return Me.ItemModel.BreakToDate
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.BreakToDate

				' After a reported change, BreakToDate_Formatted is raised as well so its text
				' follows the new date.
				If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.BreakToDate, value, "BreakToDate") = True Then
					RaisePropertyChanged("BreakToDate")
					RaisePropertyChanged("BreakToDate_Formatted")
				End If

			End If
		End Set
	End Property

	Public ReadOnly Property BreakToDate_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("BreakToDate", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property BreakToDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("BreakToDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' An unset break end is hidden in View mode, while Edit and other
							' modes still show the empty field for input.
							If Me.BreakToDate Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property BreakToDate_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("BreakToDate")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("BreakToDate_ToolTip", "Enter Break To Date")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	<VSEditor("", "Debtor")>
	Public Property Debtor As Guid?
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Not Me.ItemModel Is Nothing Then
				If Me.ItemModel.Debtor.HasValue = True Then
					Return Me.ItemModel.Debtor
				Else
					Return Nothing
				End If
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.Debtor

				' Same gated update as the other setters. Only Debtor is notified, since it has no
				' formatted companion.
				If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Debtor, value, "Debtor") = True Then
					RaisePropertyChanged("Debtor")
				End If

			End If
		End Set
	End Property

	Public ReadOnly Property Debtor_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("Debtor", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property Debtor_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Debtor")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' An unset debtor is hidden in View mode. Outside View mode it shows
							' even when empty.
							If Me.Debtor Is Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property Debtor_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("Debtor")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	Public ReadOnly Property FromDate_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Me.UserGetFormattedValue("FromDate", CustomValue) = False Then
				' FromDate is not nullable, so there is no empty branch. With no model it formats
				' Date's default value, for example 01-Jan-01 under an English culture.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
			Else
				Return CustomValue
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "FromDate")>
	Public Property FromDate As Date
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.FromDate
			Else
				' Nothing converts to the default Date, midnight on 1 January of year 1. The
				' _Visible check below treats that value as empty.
				Return Nothing
			End If
		End Get
		Set(value As Date)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.FromDate
				' On a reported change, both FromDate and FromDate_Formatted are raised.
				If Me.ChangePropertyValue(Of Date)(Me.ItemModel.FromDate, value, "FromDate") = True Then
					RaisePropertyChanged("FromDate")
					RaisePropertyChanged("FromDate_Formatted")
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property FromDate_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("FromDate", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property FromDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("FromDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' #00:00:00# is the default Date value, the same value FromDate
							' returns with no model, so an unset start date is hidden in View
							' mode.
							If Me.FromDate = #00:00:00# Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property FromDate_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("FromDate")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "TermNo")>
	Public Property TermNo As Byte
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return 1
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.TermNo
			Else
				' Nothing converts to 0 for Byte.
				Return Nothing
			End If
		End Get
		Set(value As Byte)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.TermNo
				' The Byte type limits term numbers to 0 through 255 before ChangePropertyValue
				' sees them.
				If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.TermNo, value, "TermNo") = True Then
					RaisePropertyChanged("TermNo")
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property TermNo_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("TermNo", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("TermNo", "Term No")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property TermNo_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("TermNo")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' There is no View-mode test here, so a term number of 0 still shows when
					' visibility is Notspecified.
					Select Case Me.ViewMode
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property TermNo_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("TermNo")
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

	Public ReadOnly Property ToDate_Formatted As String
		Get
			Dim CustomValue As String = ""
			If Me.UserGetFormattedValue("ToDate", CustomValue) = False Then
				' As with FromDate, when no model is set the default Date is formatted rather than
				' left blank.
				Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
			Else
				Return CustomValue
			End If
		End Get
	End Property

	<VSEditor("tblAcademicYearTerm", "ToDate")>
	Public Property ToDate As Date
		Get
			If Bootstrapper.IsDesignMode = True Then
				Return CDate("01-Jan-2000")
			ElseIf Not Me.ItemModel Is Nothing Then
				Return Me.ItemModel.ToDate
			Else
				' With no model this yields the default Date, which ToDate_Visible treats as
				' empty.
				Return Nothing
			End If
		End Get
		Set(value As Date)
			If Not Me.ItemModel Is Nothing Then
				Dim CurrentValue = Me.ItemModel.ToDate
				' A reported change refreshes both the raw date and its formatted text.
				If Me.ChangePropertyValue(Of Date)(Me.ItemModel.ToDate, value, "ToDate") = True Then
					RaisePropertyChanged("ToDate")
					RaisePropertyChanged("ToDate_Formatted")
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property ToDate_Label As String
		Get
			Dim CustomLabel As String = ""
			If UserGetLabelDsc("ToDate", CustomLabel) = False Then
				Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
			Else
				Return CustomLabel
			End If
		End Get
	End Property

	Public ReadOnly Property ToDate_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("ToDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case Me.ViewMode
						Case ControlViewMode.View
							' A default Date end date counts as empty and is hidden in View mode
							' only.
							If Me.ToDate = #00:00:00# Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property ToDate_ToolTip As String
		Get
			Dim CustomToolTip As String = Me.UserDefinedToolTip("ToDate")
			' Like the other tooltips, a blank or Nothing user tooltip falls back to the language
			' string.
			If CustomToolTip = "" Then
				Return XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
			Else
				Return CustomToolTip
			End If
		End Get
	End Property

#End Region

End Class
