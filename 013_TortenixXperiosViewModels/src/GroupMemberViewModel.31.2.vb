' Adds read-only display properties to GroupMemberViewModel for the fields of one invoice line,
' which is reached through Term5InvoiceLineID_DLInvoiceLineLK. Most fields follow the same
' pattern. A value getter returns a fixed sample in design mode and otherwise reads the field
' through a null-conditional lookup. A _Label getter prefers a user-supplied caption and otherwise
' uses a language string with an English fallback. Some fields add a _Formatted getter with a user
' override. A _Visible getter lets user code decide first, and with no user code hides empty or
' zero values only in detail view. Nothing is cached, so every getter reads the lookup again each
' time it runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
	Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

#Region " Term5InvoiceLineID_RemissionAmt "

	''' <summary>
	''' Shows or hides the remission amount. User code decides first; with no user code, the field
	''' is hidden in detail view only when the amount is exactly zero, and it is shown in every
	''' other view mode.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_RemissionAmt_Visible As Boolean
		Get
			' The user-code hook is keyed by the property name as a string, so renaming this
			' property without changing the string breaks any override.
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_RemissionAmt")
				' UserHideFalse means hidden and UserHideTrue means shown; the meaning follows the
				' return values below, not the enum names.
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' Outside detail view the field is shown whatever its value, so in that mode a
					' zero amount still gets a visible empty column or cell.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_RemissionAmt = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				' Any enum value not handled above hides the field, so a new CheckVisibilityEnum
				' member defaults to hidden until it is added here.
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_DiscountCodeID "

	''' <summary>
	''' Tags the property with its table and column names; the same attribute shape repeats on every
	''' value property in this file.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID As Guid?
		Get
			' Design mode returns a fixed sample so a designer preview can render without a loaded
			' invoice line.
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The null-conditional operator gives Nothing when no invoice line is loaded, and the
			' nullable Guid carries that Nothing through unchanged.
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
		End Get
	End Property

	''' <summary>
	''' When UserGetLabelDsc reports True, the getter returns whatever the hook left in label. If
	''' the hook leaves label unset, the result is an empty string.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Label As String
		Get
			Dim label As String = ""
			' The language lookup takes a key and an English default; every label getter in this
			' file repeats this two-step pattern with its own key.
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeID", label) Then
				label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Unlike the numeric fields, this check tests for Nothing, so in detail view the field is
	''' hidden only when there is no discount code.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeID")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_DiscountCodeID Is Nothing Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_DiscountCodeAmt "

	''' <summary>
	''' The lookup field is read through the null-conditional operator and returned as a
	''' non-nullable Decimal.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' Each call reads the lookup afresh, so the _Formatted and _Visible getters each cause
			' their own read.
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
		End Get
	End Property

	''' <summary>
	''' A user formatter runs first; the currency format is used only when the hook reports False.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_DiscountCodeAmt", f) Then
				' The "c" specifier follows the current culture, so 12.5 comes out with that
				' culture's currency symbol, separators and currency decimal digits.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_DiscountCodeAmt)
			End If
			Return f
		End Get
	End Property

	''' <summary>
	''' Follows the same user-then-language label order as the other _Label getters.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_DiscountCodeAmt", label) Then
				label = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
			End If
			Return label
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_DiscountCodeAmt_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountCodeAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' In detail view a discount of exactly 0 hides the field; any other
						' amount, including a negative one, keeps it shown.
						If Me.Term5InvoiceLineID_DiscountCodeAmt = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_DiscountDsc "

	''' <summary>
	''' The MaxLength value is part of this attribute; the getter itself does not truncate what it
	''' returns.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
	Public ReadOnly Property Term5InvoiceLineID_DiscountDsc As String
		Get
			' The design-mode text is a readable placeholder and not real data.
			If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_DiscountDsc", label) Then
				label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Shows or hides the discount description, using a string emptiness check instead of a numeric
	''' one.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_DiscountDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DiscountDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' In VB, a string compared with "" is also equal when it is Nothing, so a
						' missing invoice line and a blank description both hide the field in
						' detail view.
						If Me.Term5InvoiceLineID_DiscountDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_SiblingDiscountType "

	''' <summary>
	''' A one-character code; the _Formatted getter below recognises "P" and "V".
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType As String
		Get
			' The sample "P" makes the designer show the Percentage form of the type.
			If Bootstrapper.IsDesignMode Then Return "P"
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
		End Get
	End Property

	''' <summary>
	''' Turns the stored code into a display word unless a user formatter supplies one. For example,
	''' "P" gives "Percentage" and "V" gives "Value".
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountType", f) Then
				' A Nothing code, for example when no invoice line is loaded, is handled here
				' before the Select runs and gives an empty string.
				If Me.Term5InvoiceLineID_SiblingDiscountType Is Nothing Then
					f = ""
				Else
					Select Case Me.Term5InvoiceLineID_SiblingDiscountType
						Case "P" : f = "Percentage"
						Case "V" : f = "Value"
						' Any code other than the two known ones shows as an empty string instead
						' of the raw code.
						Case Else : f = ""
					End Select
				End If
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountType", label) Then
				label = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Keys off the raw code, not the formatted word, so an unknown non-empty code keeps the field
	''' shown in detail view even though its formatted text is empty.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' Nothing and "" both count as empty here, by VB string comparison.
						If Me.Term5InvoiceLineID_SiblingDiscountType = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Governs the Percentage choice of the type separately from the type field itself; with no
	''' user code it is always shown.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Percentage")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' This check does not look at the current type value, so both choices appear
					' by default.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The counterpart for the Value choice; it uses the same rules as the Percentage getter above.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountType_Value")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' With no user code the Value choice is shown, whatever the current type is.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_SiblingDiscountValue "

	''' <summary>
	''' A Single, unlike the Decimal money fields; the type code decides whether it reads as a
	''' percentage or an amount.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			' When no invoice line is loaded, the null-conditional read gives Nothing before the
			' value is returned as a Single.
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue
		End Get
	End Property

	''' <summary>
	''' Uses general formatting, not currency, because the value may be a percentage.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscountValue", f) Then
				' "{0}" uses general numeric formatting with the current culture's decimal
				' separator, so 12.5 shows as "12.5" or "12,5" depending on the culture.
				f = String.Format("{0}", Me.Term5InvoiceLineID_SiblingDiscountValue)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscountValue", label) Then
				label = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Hides the field in detail view when the value is exactly 0.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscountValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscountValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' This is an exact floating-point comparison, so only a value stored as
						' zero hides the field.
						If Me.Term5InvoiceLineID_SiblingDiscountValue = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_SiblingDiscount "

	''' <summary>
	''' The resulting sibling discount amount as Decimal money, shown with currency formatting
	''' below.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", f) Then
				' Currency formatting follows the current culture, as with the other money fields.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_SiblingDiscount)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", label) Then
				label = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Same rule as the other money fields: hidden in detail view only at zero.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_SiblingDiscount = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_MultiDiscountType "

	''' <summary>
	''' The type code for the multi discount; this field has no _Formatted getter, so the raw code
	''' is what gets shown.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType As String
		Get
			' The design-mode sample here is a placeholder text and not a one-character code.
			If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
		End Get
	End Property

	''' <summary>
	''' Label key and English default follow the same convention as the sibling discount type.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountType", label) Then
				label = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' A blank or Nothing code hides the field in detail view.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountType")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' VB string equality treats Nothing as "", so a missing invoice line also
						' hides the field.
						If Me.Term5InvoiceLineID_MultiDiscountType = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_MultiDiscountValue "

	''' <summary>
	''' A Single like the sibling discount value, so it is shown with general formatting and not as
	''' currency.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue As Single
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_MultiDiscountValue", f) Then
				' General formatting, for example 5 shows as "5" and 2.5 as the culture's form of
				' 2.5.
				f = String.Format("{0}", Me.Term5InvoiceLineID_MultiDiscountValue)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountValue", label) Then
				label = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Hidden in detail view only when the value is exactly 0.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_MultiDiscountValue = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_MultiDiscount "

	''' <summary>
	''' The multi discount amount as Decimal money.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "MultiDiscount")>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", f) Then
				' Uses the culture's currency format unless a user formatter supplies the text.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_MultiDiscount)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", label) Then
				label = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Uses the zero-hides-in-detail-view rule shared by the money fields.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_MultiDiscount = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_Discount "

	''' <summary>
	''' The overall discount amount on the line; the code here does not derive it from the sibling
	''' or multi amounts.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "Discount")>
	Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.Discount
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_Discount", f) Then
				' Currency format follows the current culture.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_Discount)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_Discount", label) Then
				' The language key and the English default are the same word here.
				label = XperiosLanguage.GetLanguageString("Discount", "Discount")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Hidden in detail view when the discount is zero.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_Discount = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_GoodsValue "

	''' <summary>
	''' The line's goods value as Decimal money.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "GoodsValue")>
	Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.GoodsValue
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", f) Then
				' Currency formatting, as with the other money fields.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_GoodsValue)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", label) Then
				label = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' A goods value of zero hides this field in detail view, as it does for the discount fields.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_GoodsValue = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_VATValue "

	''' <summary>
	''' The line's VAT value as Decimal money.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "VATValue")>
	Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
		Get
			If Bootstrapper.IsDesignMode Then Return 1
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.VATValue
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
		Get
			Dim f As String = ""
			If Not Me.UserGetFormattedValue("Term5InvoiceLineID_VATValue", f) Then
				' Uses the culture's currency format unless a user formatter supplies the text.
				f = String.Format("{0:c}", Me.Term5InvoiceLineID_VATValue)
			End If
			Return f
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_VATValue", label) Then
				' The English default keeps the unspaced column name as its caption text.
				label = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' Hidden in detail view when VAT is zero.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						If Me.Term5InvoiceLineID_VATValue = 0 Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_Narrative "

	''' <summary>
	''' Free text for the line; no formatting is applied to it.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
	Public ReadOnly Property Term5InvoiceLineID_Narrative As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
			' Gives Nothing when no invoice line is loaded.
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.Narrative
		End Get
	End Property

	Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_Narrative", label) Then
				label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If
			Return label
		End Get
	End Property

	''' <summary>
	''' A Nothing or empty narrative hides the field in detail view.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.UserHideTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
						' The comparison with "" also matches Nothing, by VB string semantics.
						If Me.Term5InvoiceLineID_Narrative = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region
#Region " Term5InvoiceLineID_LedgerCode "

	''' <summary>
	''' A non-nullable Guid, unlike DiscountCodeID, and it has a label but no _Visible getter in
	''' this file.
	''' </summary>
	<VSEditor("tblDLInvoiceLine", "LedgerCode")>
	Public ReadOnly Property Term5InvoiceLineID_LedgerCode As Guid
		Get
			If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The null-conditional read gives Nothing when no line is loaded, and that result is
			' returned as a plain Guid.
			Return Me.Term5InvoiceLineID_DLInvoiceLineLK?.LedgerCode
		End Get
	End Property

	''' <summary>
	''' Uses the same user-then-language label pattern as every other field.
	''' </summary>
	Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
		Get
			Dim label As String = ""
			If Not Me.UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", label) Then
				label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
			End If
			Return label
		End Get
	End Property

#End Region

End Class
