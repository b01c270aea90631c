' Wraps one activity plan year model for display, exposing each of its fields as a raw value, a
' caption, a visibility flag and, for some fields, a formatted string. Every value getter reads
' the model live and falls back to a fixed placeholder when running in design mode or before a
' model is assigned. Captions, formatting and visibility first ask the base view model's user
' hooks and use built-in defaults only when a hook declines. GetItem loads the model from the
' server by ID and must succeed before the getters return real data.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKActivityPlanYearViewModel
	Inherits LKBaseViewModel
	Implements ILKActivityPlanYearViewModel

#Region "LKActivityPlanYear Properties"
#Region "Status Variables - from custom"

#End Region

	''' <summary>
	''' The single source of data for every value getter below; it may be Nothing until GetItem
	''' succeeds or a caller assigns it. As an auto-property it raises no change notification
	''' itself.
	''' </summary>
	Public Property LKActivityPlanYearModel As LKActivityPlanYearModel Implements ILKActivityPlanYearViewModel.LKActivityPlanYearModel


	Public Overrides ReadOnly Property ID() As Guid
		Get
			' OrElse short-circuits, so the model is never dereferenced in design mode; Nothing
			' here yields the default Guid.
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return Nothing
			Return (LKActivityPlanYearModel.ID)
		End Get
	End Property

	Public ReadOnly Property ActivityPlanYear_Label() As String
		Get
			Dim DataLabel As String = ""
			' UserGetLabelDsc fills DataLabel and returns True when a user caption exists; only on
			' False is the text lookup called with the same key and a literal caption.
			If UserGetLabelDsc("ActivityPlanYear", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("ActivityPlanYear", "Activity Plan Year")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property ActivityPlanYear_Visible() As Boolean
		Get
			' The same pattern is used by every _Visible property: isHidden gives False, isVisible
			' gives True, hideEmptyData gives True unless the field is empty, and any other result
			' falls through to False.
			Select Case UserCodeCheckVisibility("ActivityPlanYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				' A Guid is a non-nullable value, so there is no empty case to test and the field
				' stays visible.
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property ActivityPlan As Guid Implements ILKActivityPlanYearViewModel.ActivityPlan
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return Nothing
			Return (LKActivityPlanYearModel.ActivityPlan)
		End Get
	End Property

	Public ReadOnly Property ActivityPlan_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("ActivityPlan", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("ActivityPlan", "Activity Plan")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property ActivityPlan_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityPlan")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property AcademicYear As Guid Implements ILKActivityPlanYearViewModel.AcademicYear
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return Nothing
			Return (LKActivityPlanYearModel.AcademicYear)
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("AcademicYear", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property AcademicYear_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property ActivityRate As Guid? Implements ILKActivityPlanYearViewModel.ActivityRate
		Get
			' The fallback is a parsed Guid rather than Nothing, so in design mode
			' ActivityRate_Visible under hideEmptyData reports True.
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Return (LKActivityPlanYearModel.ActivityRate)
		End Get
	End Property

	Public ReadOnly Property ActivityRate_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("ActivityRate", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property ActivityRate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' Only a nullable Guid can be Nothing, so a rate with no value is hidden under
					' hideEmptyData.
					If ActivityRate Is Nothing Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property Frequency As String Implements ILKActivityPlanYearViewModel.Frequency
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return "(Frequency Value)"
			Return (LKActivityPlanYearModel.Frequency)
		End Get
	End Property

	Public ReadOnly Property Frequency_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("Frequency", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("Frequency", "Frequency")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property Frequency_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Frequency")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' In VB a Nothing string compares equal to "", so this hides both a missing
					' and an empty frequency.
					If Frequency = "" Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property Discount As Decimal Implements ILKActivityPlanYearViewModel.Discount
		Get
			' The design-mode placeholder is non-zero, so Discount_Visible stays True under
			' hideEmptyData in the designer.
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return 1D
			Return (LKActivityPlanYearModel.Discount)
		End Get
	End Property

	Public ReadOnly Property Discount_Formatted() As String
		Get
			Dim DataLabel As String = ""
			If UserGetFormattedValue("Discount", DataLabel) = False Then
				' Uses the current culture's currency format, e.g. 12.5 becomes "$12.50" under
				' en-US; the user hook can override this entirely.
				DataLabel = String.Format("{0:c}", Discount)
			End If

			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property Discount_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("Discount", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("Discount", "Discount")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property Discount_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Discount")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' A zero discount counts as empty and is hidden only under hideEmptyData.
					If Discount = 0 Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property OrderNo As String Implements ILKActivityPlanYearViewModel.OrderNo
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return "(OrderNo Value)"
			Return (LKActivityPlanYearModel.OrderNo)
		End Get
	End Property

	Public ReadOnly Property OrderNo_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("OrderNo", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("OrderNo", "Order No")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property OrderNo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("OrderNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' As with Frequency, a Nothing order number also equals "" and is hidden.
					If OrderNo = "" Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property Status As String Implements ILKActivityPlanYearViewModel.Status
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return "C"
			Return (LKActivityPlanYearModel.Status)
		End Get
	End Property

	Public ReadOnly Property Status_Formatted() As String
		Get
			Dim DataLabel As String = ""
			If UserGetFormattedValue("Status", DataLabel) = False Then
				' A Nothing status is handled before the Select so it yields an empty string
				' rather than reaching the code mapping.
				If Status Is Nothing Then
					DataLabel = ""
				Else
					' Maps the single-letter status codes to captions, e.g. "D" becomes "Draft".
					Select Case Status
						Case "C"
							DataLabel = "Confirmed"
						Case "D"
							DataLabel = "Draft"
						Case "P"
							DataLabel = "Pending"
						' Any unrecognised code, including "", shows as an empty string rather
						' than the raw code.
						Case Else
							DataLabel = ""
					End Select
				End If
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property Status_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("Status", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("Status", "Status")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property Status_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' Catches both Nothing and "" because of VB string equality.
					If Status = "" Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

	Public ReadOnly Property ConfirmedDate As Date? Implements ILKActivityPlanYearViewModel.ConfirmedDate
		Get
			If Bootstrapper.isDesignMode OrElse LKActivityPlanYearModel Is Nothing Then Return CDate("01-Jan-2000")
			Return (LKActivityPlanYearModel.ConfirmedDate)
		End Get
	End Property

	Public ReadOnly Property ConfirmedDate_Formatted() As String
		Get
			Dim DataLabel As String = ""
			If UserGetFormattedValue("ConfirmedDate", DataLabel) = False Then
				If ConfirmedDate IsNot Nothing Then
					' Formats as two-digit day, abbreviated month name from the UI culture and
					' two-digit year; a Nothing date leaves DataLabel empty.
					DataLabel = String.Format(System.Globalization.CultureInfo.CurrentUICulture(), "{0:dd-MMM-yy}", ConfirmedDate)
				End If
			End If

			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property ConfirmedDate_Label() As String
		Get
			Dim DataLabel As String = ""
			If UserGetLabelDsc("ConfirmedDate", DataLabel) = False Then
				DataLabel = EnsembleViewModel.GetTextString("ConfirmedDate", "Confirmed Date")
			End If
			Return DataLabel
		End Get

	End Property

	Public ReadOnly Property ConfirmedDate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConfirmedDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
					Return (False)
				Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
					Return (True)
				Case TortenixCoreEnums.CheckVisibilityEnum.hideEmptyData
					' A confirmed date with no value is hidden under hideEmptyData.
					If ConfirmedDate Is Nothing Then Return (False)
					Return (True)
			End Select
			Return (False)
		End Get
	End Property

#End Region

	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim Results As String = GetAbbrv()
			' An empty or Nothing abbreviation from GetAbbrv falls back to one derived from
			' DisplayName.
			If Results = "" Then
				Return CoreFunctions.GetAbbreviation(Me.DisplayName)
			Else
				Return (Results)
			End If
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The display name comes wholly from the base class; nothing from this model is added
			' here.
			Dim Results As String = GetDisplayName()


			Return (Results)
		End Get
	End Property

	''' <summary>
	''' Fetches the model for ID and installs it; the returned reply carries either the server's
	''' failure or a success.
	''' </summary>
	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

		' A new proxy is created per call, so no connection state is kept between loads.
		Dim ActivityPlanYearProxy As New ActivityPlanYearProxy()

			' The second argument is passed as False on every call from here.
			Dim serverResult As ServerLKModelReplyContext(Of LKActivityPlanYearModel) = Await ActivityPlanYearProxy.ActivityPlanYearLookupItemAsync(ID, False)

			' On failure the existing model is left untouched and the server's reply is converted
			' and returned to the caller.
			If Not serverResult.Success Then
				Return (serverResult.ToServerReplyContext)
			End If
			' Replaces the model; bound views see new values only if something raises change
			' notification afterwards.
			Me.LKActivityPlanYearModel = serverResult.Model


		' A newly constructed reply context is returned to signal success.
		Return (New ServerReplyContext)
	End Function

End Class
