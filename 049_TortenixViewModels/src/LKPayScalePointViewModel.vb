' Presents one pay scale point record to a bound view. GetItem fetches the record through
' PayScalePointProxy and stores it in LKPayScalePointModel, and every value property reads
' straight from that model on each access. Until a model is stored, or while
' Bootstrapper.isDesignMode is set, the value properties return fixed placeholders instead. Each
' field also has a _Label property, which prefers a user-level label and falls back to a language
' string with an English default. Each _Visible property maps the user code visibility state to a
' Boolean, and under the Visible state it hides amounts of zero and a Date.MinValue effective
' date.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Each _Label, _Visible and _Formatted property passes its field name as a literal string to the
''' base-class lookups. That string, not the property name, decides which user setting or language
''' entry is used, so renaming a property leaves its lookup key unchanged.
''' </summary>
Public Class LKPayScalePointViewModel
    Inherits LKBaseViewModel
    Implements ILKPayScalePointViewModel

    ''' <summary>
    ''' Leaves LKPayScalePointModel as Nothing, so every value property returns its placeholder
    ''' until GetItem succeeds or a caller assigns the model.
    ''' </summary>
    Public Sub New() 

    End Sub

    ''' <summary>
    ''' Auto-implemented and publicly settable, so a caller may load a model directly instead of
    ''' through GetItem. Nothing is copied out of it, so a new assignment shows up in the next read
    ''' of any value property.
    ''' </summary>
    Public Property LKPayScalePointModel() As LKPayScalePointModel Implements ILKPayScalePointViewModel.LKPayScalePointModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first so that designers get placeholder data without reading a
            ' model. OrElse skips the model test once design mode is true, and the Nothing test
            ' prevents a null reference before a model has been loaded.
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                ' Fixed placeholder identifier returned whenever no real record is available.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKPayScalePointModel.ID
            End If
        End Get
    End Property

	''' <summary>
	''' Pattern shared by every _Label property. When UserGetLabelDsc returns True, LabelDsc is
	''' returned as it stands after that call. Otherwise the language string for the same key is
	''' used, with the English text as its default.
	''' </summary>
	ReadOnly Property PayScalePoint_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScalePoint", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScalePoint", "Pay Scale Point")
			End If
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' No value test applies here. Shown and Visible both return True, Hidden returns False, and
	''' any state not listed falls to Case Else and hides the field.
	''' </summary>
	ReadOnly Property PayScalePoint_Visible As Boolean
		Get
			' The visibility state is queried again on every read rather than stored, so each
			' binding refresh sees the current result of UserCodeCheckVisibility.
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScalePoint")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Identifier of the related pay scale, read from the model. It follows the same placeholder
    ''' rule as ID.
    ''' </summary>
    Public ReadOnly Property PayScale As Guid Implements ILKPayScalePointViewModel.PayScale
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKPayScalePointModel.PayScale
            End If
        End Get
    End Property

	ReadOnly Property PayScale_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale", "Pay Scale")
			End If
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' The Visible state is not qualified by any value test for this Guid field, unlike the amount
	''' and date fields, so here it behaves the same as Shown.
	''' </summary>
	ReadOnly Property PayScale_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' The placeholder date is not Date.MinValue, so in design mode the Visible state keeps the
    ''' field shown.
    ''' </summary>
    Public ReadOnly Property EffectiveDate As Date Implements ILKPayScalePointViewModel.EffectiveDate
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                ' A model date is returned as is, including Date.MinValue, and
                ' EffectiveDate_Visible and EffectiveDate_Formatted receive it unchanged.
                Return Me.LKPayScalePointModel.EffectiveDate
            End If
        End Get
    End Property

	''' <summary>
	''' A user-formatted value wins when UserGetFormattedValue returns True. Otherwise the date is
	''' rendered as a two-digit day, an abbreviated month name and a two-digit year using
	''' CurrentUICulture, so the month name follows the UI language rather than CurrentCulture.
	''' </summary>
	ReadOnly Property EffectiveDate_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If Not (UserGetFormattedValue("EffectiveDate", FormattedValue)) Then
				FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EffectiveDate)
			End If
			Return FormattedValue
		End Get
	End Property

	ReadOnly Property EffectiveDate_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("EffectiveDate", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("EffectiveDate", "Effective Date")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property EffectiveDate_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EffectiveDate")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					' Date.MinValue, the default of an unset Date, counts as empty. Under the
					' Visible state it hides the field, whereas under the Shown state the same
					' date is displayed.
					If EffectiveDate = Date.MinValue Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Twelve amounts, PayScale01Amt to PayScale12Amt, follow this same value, label and visibility
    ''' pattern. They differ only in the model field they read and in their key strings.
    ''' </summary>
    Public ReadOnly Property PayScale01Amt As Single Implements ILKPayScalePointViewModel.PayScale01Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                ' The placeholder is 1 rather than 0, so in design mode or before a model is
                ' loaded the Visible state does not hide the amount. Since 1 = 0 is False,
                ' PayScale01Amt_Visible reaches Return True.
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale01Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale01Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale01Amt", LabelDsc)) Then
				' The default text keeps the digits and the Amt suffix, so without a user label or
				' a language entry the view shows "Pay Scale 01Amt".
				LabelDsc = Language.GetLanguageString("PayScale01Amt", "Pay Scale 01Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale01Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale01Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					' Zero counts as empty under the Visible state. The Single is compared
					' exactly, so a model amount of 0 hides the field while 0.01 shows it. Under
					' Shown the same 0 is displayed.
					If PayScale01Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale02Amt As Single Implements ILKPayScalePointViewModel.PayScale02Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale02Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale02Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale02Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale02Amt", "Pay Scale 02Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale02Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale02Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					' As with PayScale01Amt_Visible, an amount of exactly zero hides the field
					' only under the Visible state.
					If PayScale02Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale03Amt As Single Implements ILKPayScalePointViewModel.PayScale03Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale03Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale03Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale03Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale03Amt", "Pay Scale 03Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale03Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale03Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale03Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Fourth of the twelve amounts. Its placeholder of 1 and the zero test in its _Visible
    ''' property work as for PayScale01Amt.
    ''' </summary>
    Public ReadOnly Property PayScale04Amt As Single Implements ILKPayScalePointViewModel.PayScale04Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale04Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale04Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale04Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale04Amt", "Pay Scale 04Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale04Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale04Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale04Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale05Amt As Single Implements ILKPayScalePointViewModel.PayScale05Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale05Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale05Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale05Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale05Amt", "Pay Scale 05Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale05Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale05Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale05Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale06Amt As Single Implements ILKPayScalePointViewModel.PayScale06Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale06Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale06Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale06Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale06Amt", "Pay Scale 06Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale06Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale06Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale06Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale07Amt As Single Implements ILKPayScalePointViewModel.PayScale07Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale07Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale07Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale07Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale07Amt", "Pay Scale 07Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale07Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale07Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale07Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale08Amt As Single Implements ILKPayScalePointViewModel.PayScale08Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale08Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale08Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale08Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale08Amt", "Pay Scale 08Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale08Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale08Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale08Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale09Amt As Single Implements ILKPayScalePointViewModel.PayScale09Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale09Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale09Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale09Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale09Amt", "Pay Scale 09Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale09Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale09Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale09Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale10Amt As Single Implements ILKPayScalePointViewModel.PayScale10Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                ' Returned straight from the model, so a stored 0 reaches PayScale10Amt_Visible
                ' and hides the field under the Visible state.
                Return Me.LKPayScalePointModel.PayScale10Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale10Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale10Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale10Amt", "Pay Scale 10Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale10Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale10Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale10Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    Public ReadOnly Property PayScale11Amt As Single Implements ILKPayScalePointViewModel.PayScale11Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale11Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale11Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale11Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale11Amt", "Pay Scale 11Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale11Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale11Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale11Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Last of the twelve amounts. It follows the same placeholder, label and visibility rules as
    ''' PayScale01Amt.
    ''' </summary>
    Public ReadOnly Property PayScale12Amt As Single Implements ILKPayScalePointViewModel.PayScale12Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKPayScalePointModel Is Nothing Then
                Return 1
            Else
                Return Me.LKPayScalePointModel.PayScale12Amt
            End If
        End Get
    End Property

	ReadOnly Property PayScale12Amt_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not (UserGetLabelDsc("PayScale12Amt", LabelDsc)) Then
				LabelDsc = Language.GetLanguageString("PayScale12Amt", "Pay Scale 12Amt")
			End If
			Return LabelDsc
		End Get
	End Property

	ReadOnly Property PayScale12Amt_Visible As Boolean
		Get
			Dim isVisible As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PayScale12Amt")
			Select Case isVisible
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Shown
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					If PayScale12Amt = 0 Then Return False
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Builds the abbreviation from GetAbbrv, falling back to one generated from DisplayName when
	''' that is empty.
	''' </summary>
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim AbbrvText = GetAbbrv()
			' VB string comparison treats Nothing as equal to an empty string, so a Nothing result
			' from GetAbbrv also falls back to the generated abbreviation.
			If AbbrvText = "" Then
				AbbrvText = CoreFunctions.GetAbbreviation(DisplayName)
			End If

			Return AbbrvText
		End Get
	End Property

	''' <summary>
	''' Returns whatever GetDisplayName yields, with no fallback. AbbrvDsc depends on this value
	''' whenever no explicit abbreviation exists.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim DisplayNameText As String = GetDisplayName()
			Return DisplayNameText
		End Get
	End Property

	''' <summary>
	''' Loads the record for ID. On success it replaces LKPayScalePointModel, so every value
	''' property switches from placeholder or old data to the new record on its next read.
	''' </summary>
	Public Overloads Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		Dim proxy As New PayScalePointProxy()
		' The lookup is awaited, so the model is replaced only after the proxy call completes. The
		' False argument is passed through unchanged.
		Dim replyContext = Await proxy.PayScalePointLookupItemAsync(ID, False)

		' On failure the proxy's reply is converted and returned, and LKPayScalePointModel is left
		' untouched. A previously loaded record, or Nothing with its placeholders, stays in place.
		If Not (replyContext.Success) Then
			Return replyContext.ToServerReplyContext
		End If

		LKPayScalePointModel = replyContext.Model
		' Success is reported with a newly constructed reply rather than the proxy's own, so no
		' part of the proxy reply except its model is passed back to the caller.
		Return New Tortenix.Xperios.Core.ServerReplyContext
	End Function

End Class
