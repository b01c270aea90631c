' Presents one pay scale point record to a bound view. It exposes the record's identifiers,
' effective date, twelve numbered pay amounts and a travel allowance as read-only properties, all
' read from a model held in the base view model's LKBaseModel slot. Most fields also have
' companion properties: a _Label and a _Visible for each, plus a _Formatted for the date and the
' amounts. Each companion first asks a base-class user hook keyed by the field name, then falls
' back to a language-table string, a default format or a rule based on the value. While the
' designer runs, or before a model is assigned, the value properties return fixed placeholders and
' never touch the model. EnsureItemLoadedAsync fills the model from the proxy on first use, and
' later calls leave it as it is.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Only members with an Implements clause satisfy ILKPayScalePointViewModel. The _Label, _Visible
''' and _Formatted companions have none, so they are reached through the class type or by binding.
''' </summary>
Public Class LKPayScalePointViewModel
	Inherits LKBaseViewModel
	Implements ILKPayScalePointViewModel

	''' <summary>
	''' Leaves the model unset, so every value property below returns its placeholder until
	''' LKPayScalePointModel is assigned or EnsureItemLoadedAsync succeeds.
	''' </summary>
	Sub New()

	End Sub

	''' <summary>
	''' Typed view of the base class's LKBaseModel. The getter converts the stored object to
	''' LKPayScalePointModel on every read and caches nothing, so the value properties always see
	''' whatever the base slot currently holds.
	''' </summary>
	Public Property LKPayScalePointModel As LKPayScalePointModel Implements ILKPayScalePointViewModel.LKPayScalePointModel
		Get
			Return Me.LKBaseModel
		End Get
		Set(value As LKPayScalePointModel)
			Me.LKBaseModel = value
			' This setter announces only this one property name. ID, the amounts and their
			' companions are not named here, so bindings to them depend on this notification
			' reaching them by another path.
			RaisePropertyChanged("LKPayScalePointModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base ID so that reading it before a model is loaded yields a placeholder
	''' instead of dereferencing Nothing.
	''' </summary>
	Public Overrides ReadOnly Property ID As System.Guid
		Get
			' OrElse tests design mode first, so in the designer the model is never read even when
			' one is set. The Nothing test protects the model access in the Else branch.
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKPayScalePointModel.ID
			End If
		End Get
	End Property


	''Formatted and Label
	Public ReadOnly Property PayScalePoint_Label As String
		Get
			' Label lookup: UserGetLabelDsc fills Lbl and returns True when a user-defined label
			' exists for the key. Otherwise the language table is asked for the key, with the
			' English text as its default. Every _Label property below uses this same two-step
			' lookup.
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScalePoint", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
			Return Lbl
		End Get
	End Property
	''' <summary>
	''' PayScalePoint has no value property in this class, so only its label and visibility are
	''' exposed, and its default visibility cannot depend on a value.
	''' </summary>
	Public ReadOnly Property PayScalePoint_Visible As Boolean
		Get
			' An explicit Hide or Show from UserCodeCheckVisibility always wins. Notspecified
			' falls to a per-field default, which for this key and for PayScale is visible.
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScalePoint")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
			End Select
			' Reached only for an enum value not handled above, which is treated as hidden.
			Return False
		End Get
	End Property

	''' <summary>
	''' Guid of the owning pay scale, with the same design-mode and no-model placeholder as ID.
	''' </summary>
	Public ReadOnly Property PayScale As System.Guid Implements ILKPayScalePointViewModel.PayScale
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKPayScalePointModel.PayScale
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property EffectiveDate As DateTime Implements ILKPayScalePointViewModel.EffectiveDate
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				' Fixed placeholder date. Because it differs from Nothing, EffectiveDate_Visible
				' shows the field in the designer when the user hook gives Notspecified.
				Return CDate("01-Jan-2000")
			Else
				Return LKPayScalePointModel.EffectiveDate
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property EffectiveDate_Formatted As String
		Get
			Dim Fmv As String = ""
			' The default format passes the UI culture explicitly: two-digit day, the culture's
			' abbreviated month name and a two-digit year, joined by hyphens. The amount formats
			' below pass no provider and so follow the current culture, which can differ from the
			' UI culture.
			If UserGetFormattedValue("EffectiveDate", Fmv) = False Then Fmv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EffectiveDate)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property EffectiveDate_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("EffectiveDate", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property EffectiveDate_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EffectiveDate")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Comparing a DateTime with Nothing compares it with DateTime.MinValue, so
					' only an unset date hides the field and any real date shows it.
					If EffectiveDate = Nothing Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale01Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale01Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				' Amounts use 1 as their placeholder. With no model, the matching _Visible
				' therefore shows the field under Notspecified, and _Formatted renders one
				' currency unit.
				Return 1
			Else
				Return LKPayScalePointModel.PayScale01Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale01Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			' The c specifier formats the value as currency in the current culture. For example,
			' 1234.5 under en-US becomes $1,234.50; under another culture the symbol and
			' separators change but the value does not.
			If UserGetFormattedValue("PayScale01Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale01Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale01Amt_Label As String
		Get
			Dim Lbl As String = ""
			' The English fallback text is used exactly as written whenever the language table has
			' no entry for the key.
			If UserGetLabelDsc("PayScale01Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale01Amt", "Pay Scale 0 1 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale01Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale01Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no explicit setting, a zero amount hides the field and any nonzero
					' amount, negative included, shows it. For example, 0 gives False and 250.75
					' gives True.
					If PayScale01Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' PayScale02Amt through PayScale12Amt repeat PayScale01Amt's shape. The string keys passed to
	''' the hooks are the only link between each companion and its value, so a copied block needs
	''' every key changed to match.
	''' </summary>
	Public ReadOnly Property PayScale02Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale02Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale02Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale02Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale02Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale02Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale02Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale02Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale02Amt", "Pay Scale 0 2 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale02Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale02Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale02Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale03Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale03Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale03Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale03Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale03Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale03Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale03Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale03Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale03Amt", "Pay Scale 0 3 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale03Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale03Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale03Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale04Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale04Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale04Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale04Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale04Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale04Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale04Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale04Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale04Amt", "Pay Scale 0 4 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale04Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale04Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale04Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale05Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale05Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale05Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale05Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale05Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale05Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale05Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale05Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale05Amt", "Pay Scale 0 5 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale05Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale05Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale05Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale06Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale06Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale06Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale06Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale06Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale06Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale06Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale06Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale06Amt", "Pay Scale 0 6 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale06Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale06Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale06Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale07Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale07Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale07Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale07Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale07Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale07Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale07Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale07Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale07Amt", "Pay Scale 0 7 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale07Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale07Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale07Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale08Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale08Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale08Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale08Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale08Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale08Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale08Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale08Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale08Amt", "Pay Scale 0 8 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale08Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale08Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale08Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale09Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale09Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale09Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale09Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale09Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale09Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale09Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale09Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale09Amt", "Pay Scale 0 9 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale09Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale09Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale09Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale10Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale10Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale10Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale10Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale10Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale10Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale10Amt_Label As String
		Get
			Dim Lbl As String = ""
			' For two-digit numbers the fallback label also separates the digits, as in the
			' single-digit blocks.
			If UserGetLabelDsc("PayScale10Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale10Amt", "Pay Scale 1 0 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale10Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale10Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale10Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale11Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale11Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale11Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale11Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale11Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale11Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale11Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale11Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale11Amt", "Pay Scale 1 1 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale11Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale11Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale11Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property PayScale12Amt As System.Decimal Implements ILKPayScalePointViewModel.PayScale12Amt
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.PayScale12Amt
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property PayScale12Amt_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("PayScale12Amt", Fmv) = False Then Fmv = String.Format("{0:c}", PayScale12Amt)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property PayScale12Amt_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("PayScale12Amt", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("PayScale12Amt", "Pay Scale 1 2 Amt")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property PayScale12Amt_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale12Amt")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If PayScale12Amt = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' TravelAllowance follows the amount pattern, including the placeholder of 1 and the
	''' culture-based currency default format.
	''' </summary>
	Public ReadOnly Property TravelAllowance As System.Decimal Implements ILKPayScalePointViewModel.TravelAllowance
		Get
			If Bootstrapper.IsDesignMode = True OrElse LKPayScalePointModel Is Nothing Then
				Return 1
			Else
				Return LKPayScalePointModel.TravelAllowance
			End If
		End Get
	End Property
	''Formatted and Label
	Public ReadOnly Property TravelAllowance_Formatted As String
		Get
			Dim Fmv As String = ""
			If UserGetFormattedValue("TravelAllowance", Fmv) = False Then Fmv = String.Format("{0:c}", TravelAllowance)
			Return Fmv
		End Get
	End Property
	Public ReadOnly Property TravelAllowance_Label As String
		Get
			Dim Lbl As String = ""
			If UserGetLabelDsc("TravelAllowance", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
			Return Lbl
		End Get
	End Property
	Public ReadOnly Property TravelAllowance_Visible As Boolean
		Get
			Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TravelAllowance")
			Select Case vis
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A zero allowance hides the field unless the user hook returns Show.
					If TravelAllowance = 0 Then Return False Else Return True
			End Select
			Return False
		End Get
	End Property

	''Overrides and support modules
	Public Overrides ReadOnly Property DisplayName As String
		Get
			' The text comes entirely from the base class's GetDisplayName.
			Return GetDisplayName()
		End Get
	End Property

	''' <summary>
	''' Loads the model at most once. When none is set, it looks the item up by ID through a new
	''' PayScalePointProxy and stores the result through the property setter. When a model is
	''' already present, the ID argument is ignored and no lookup is made, even if ID names a
	''' different record. The result is the proxy's failure converted to a ServerReplyContext, or a
	''' fresh ServerReplyContext otherwise.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
		If Me.LKPayScalePointModel Is Nothing Then
			' Control returns to the caller during the lookup. The model stays Nothing until the
			' reply arrives, so the value properties keep returning placeholders meanwhile.
			Dim ProxyReply = Await New PayScalePointProxy().PayScalePointLookupItemAsync(ID)
			' On failure the model is left Nothing, so a later call tries the lookup again.
			If ProxyReply.Success = False Then Return ProxyReply.ToServerReplyContext
			' Assigning through the property rather than LKBaseModel raises the
			' LKPayScalePointModel notification, so bound views see the newly loaded record.
			Me.LKPayScalePointModel = ProxyReply.Model
		End If
		' Reached both after a successful load and when a model was already present, so the
		' returned context does not tell these two cases apart.
		Return New ServerReplyContext
	End Function

End Class
