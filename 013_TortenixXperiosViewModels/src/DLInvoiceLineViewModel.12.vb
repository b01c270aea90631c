' Exposes fields of the invoice line's linked pupil record (reached through PupilID_PupilLK) and
' linked remission record (Remission_RemissionLK) as read-only properties on the line's view
' model. Each field follows one pattern. A value property returns a fixed placeholder while
' Bootstrapper.IsDesignMode is True. A _Label property prefers a user description from
' UserGetLabelDsc and otherwise asks XperiosLanguage. A _Visible property is driven by
' UserCodeCheckVisibility. Date fields add a _Formatted property, where UserGetFormattedValue may
' supply the text before a dd-MMM-yy fallback. Nothing is cached or written back, so each get
' reads the current lookup object again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

#Region "Special Lists"

#Region " 'LKPupil' Properties "

	'---------------- tblPupil.PupilPremium ----------------
	<VSEditor("tblPupil", "PupilPremium")>
	Public ReadOnly Property PupilID_PupilPremium As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			' With no linked pupil the null-conditional gives a Boolean? with no value, which
			' is then returned as False; the return type cannot tell "no pupil"
			' apart from "not premium".
			Return If(PupilID_PupilLK?.PupilPremium, False)
		End Get
	End Property
	''' <summary>
	''' When UserGetLabelDsc returns True, lbldsc keeps the text that call left in it. Otherwise
	''' XperiosLanguage is asked for key "PupilPremium", with "Pupil Premium" as the default text.
	''' Each _Label property in this file repeats this shape: the override is keyed by the full
	''' value-property name (here "PupilID_PupilPremium"), while the language lookup uses only the
	''' bare column name.
	''' </summary>
	Public ReadOnly Property PupilID_PupilPremium_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_PupilPremium", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' Hide gives False and Show gives True. For this Boolean field, Notspecified also gives True
	''' in every ViewMode, because a Boolean never has an empty value to test. The date and text
	''' fields below differ at exactly this point. Any other value returned by
	''' UserCodeCheckVisibility falls to Case Else and hides the field.
	''' </summary>
	Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate1 ----------------
	<VSEditor("tblPupil", "ConsentDate1")>
	Public ReadOnly Property PupilID_ConsentDate1 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' With no pupil linked, the null-conditional yields Nothing, so the Date? has no
			' value. The _Formatted and _Visible properties below test HasValue rather than
			' comparing against a default date.
			Return PupilID_PupilLK?.ConsentDate1
		End Get
	End Property
	''' <summary>
	''' A user formatter gets the first chance through UserGetFormattedValue, and the date is
	''' rendered here only when that call returns False. Because vAlue starts as an empty string, a
	''' missing date yields "" rather than Nothing. This holds whether the column is null or no
	''' pupil is linked.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate1", vAlue) = False) Then
				If (PupilID_ConsentDate1.HasValue = True) Then
					' Boxing a Date? that has a value boxes the underlying Date, so the format
					' pattern applies to it. The pattern gives a two-digit day, the abbreviated
					' month name and a two-digit year separated by hyphens. The month text follows
					' the thread's UI culture, while the order of the parts stays fixed.
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
				End If
			End If
			Return vAlue
		End Get
	End Property
	''' <summary>
	''' The language key drops the PupilID_ prefix that the override key keeps, so the two lookups
	''' are matched by different strings.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate1_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate1", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' With no explicit rule, the field hides only when the view model's ViewMode is Design and the
	''' date has no value; in every other mode an empty date still shows. ViewMode is separate from
	''' Bootstrapper.IsDesignMode. Under IsDesignMode the value property returns its placeholder, so
	''' HasValue is True and this emptiness test never hides the field.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Example: ViewMode Design with no pupil linked gives PupilID_ConsentDate1 =
					' Nothing, so HasValue is False and the result is False. The same mode with a
					' stored date, or any non-Design mode, falls through to True.
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate1.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate2 ----------------
	<VSEditor("tblPupil", "ConsentDate2")>
	Public ReadOnly Property PupilID_ConsentDate2 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' This is read afresh from the linked pupil on every get, with no local copy. If
			' PupilID_PupilLK later returns a different pupil, that pupil's ConsentDate2 appears
			' on the next read.
			Return PupilID_PupilLK?.ConsentDate2
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate2", vAlue) = False) Then
				If (PupilID_ConsentDate2.HasValue = True) Then
					' The HasValue test above guarantees a value here, so the nullable can be
					' passed to String.Format whole.
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate2_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate2", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' This uses the same decision table as PupilID_ConsentDate1_Visible. The key passed to
	''' UserCodeCheckVisibility is the value property's name, the same key the label and
	''' formatted-value lookups use for this field. Renaming the property therefore means changing
	''' all three strings together.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate2.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate3 ----------------
	<VSEditor("tblPupil", "ConsentDate3")>
	Public ReadOnly Property PupilID_ConsentDate3 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' Returns the linked pupil's ConsentDate3, or no value when no pupil is linked.
			Return PupilID_PupilLK?.ConsentDate3
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate3", vAlue) = False) Then
				If (PupilID_ConsentDate3.HasValue = True) Then
					' Output depends on CurrentUICulture, so the same date can render with
					' different month text for users with different UI languages.
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate3_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate3", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' Hide and Show override everything, including the Design-mode emptiness test. Only
	''' Notspecified consults ViewMode.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate3.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate4 ----------------
	<VSEditor("tblPupil", "ConsentDate4")>
	Public ReadOnly Property PupilID_ConsentDate4 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' Returns the linked pupil's ConsentDate4 unchanged; no range or ordering check
			' against the other consent dates is made here.
			Return PupilID_PupilLK?.ConsentDate4
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate4", vAlue) = False) Then
				If (PupilID_ConsentDate4.HasValue = True) Then
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate4_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate4", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' Case Else covers any CheckVisibilityEnum value other than the three listed and treats it as
	''' hidden.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate4.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate5 ----------------
	<VSEditor("tblPupil", "ConsentDate5")>
	Public ReadOnly Property PupilID_ConsentDate5 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			Return PupilID_PupilLK?.ConsentDate5
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate5", vAlue) = False) Then
				If (PupilID_ConsentDate5.HasValue = True) Then
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate5_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate5", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both conditions must hold for the field to hide: Design mode alone, or an
					' empty date alone, still shows it.
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate5.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentDate6 ----------------
	<VSEditor("tblPupil", "ConsentDate6")>
	Public ReadOnly Property PupilID_ConsentDate6 As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' This is the last of the six consent dates, and each one reads its own numbered
			' column of the same pupil record.
			Return PupilID_PupilLK?.ConsentDate6
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_ConsentDate6", vAlue) = False) Then
				If (PupilID_ConsentDate6.HasValue = True) Then
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate6_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentDate6", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_ConsentDate6.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven1 ----------------
	<VSEditor("tblPupil", "ConsentGiven1")>
	Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			' As with PupilPremium, a missing pupil reads as False. In Bootstrapper design mode,
			' the Return Nothing above converts to False for a Boolean, so the designer shows an
			' unticked value rather than a placeholder.
			Return If(PupilID_PupilLK?.ConsentGiven1, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven1_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven1", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' Unlike the consent dates, the consent flags have no Design-mode test, so under Notspecified
	''' they always show.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven2 ----------------
	<VSEditor("tblPupil", "ConsentGiven2")>
	Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			' Returns False both when ConsentGiven2 is False and when no pupil is linked, so a
			' False here does not prove a stored answer exists.
			Return If(PupilID_PupilLK?.ConsentGiven2, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven2_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven2", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven3 ----------------
	<VSEditor("tblPupil", "ConsentGiven3")>
	Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			Return If(PupilID_PupilLK?.ConsentGiven3, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven3_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven3", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' This decision is identical to the other ConsentGiven _Visible properties; only the key
	''' string differs.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven4 ----------------
	<VSEditor("tblPupil", "ConsentGiven4")>
	Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			Return If(PupilID_PupilLK?.ConsentGiven4, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven4_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven4", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven5 ----------------
	<VSEditor("tblPupil", "ConsentGiven5")>
	Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			Return If(PupilID_PupilLK?.ConsentGiven5, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven5_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven5", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.ConsentGiven6 ----------------
	<VSEditor("tblPupil", "ConsentGiven6")>
	Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return Nothing
			' The six flags and the six dates are independent columns, and nothing here ties a
			' given flag to its matching date.
			Return If(PupilID_PupilLK?.ConsentGiven6, False)
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven6_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_ConsentGiven6", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Dim modeCode = Me.ViewMode
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.DoctorsName ----------------
	<VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
	Public ReadOnly Property PupilID_DoctorsName As String
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return "(DoctorsName Value)"
			' Returns Nothing, not "", when no pupil is linked. The MaxLength of 256 on the
			' VSEditor attribute is not enforced by this getter, which passes the stored text
			' through untouched.
			Return PupilID_PupilLK?.DoctorsName
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsName_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_DoctorsName", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						' VB's = operator on strings treats Nothing as equal to "". In Design mode
						' this therefore hides the field both for a blank name and for a line with
						' no pupil linked.
						If (Me.PupilID_DoctorsName = "") Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.DoctorsSurgery ----------------
	<VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
	Public ReadOnly Property PupilID_DoctorsSurgery As String
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return "(DoctorsSurgery Value)"
			' Behaves like PupilID_DoctorsName: Nothing when unlinked, stored text otherwise, with
			' no length check against the attribute's 256.
			Return PupilID_PupilLK?.DoctorsSurgery
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_DoctorsSurgery", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						' A value made only of spaces is not equal to "", so it stays visible in
						' Design mode.
						If (Me.PupilID_DoctorsSurgery = "") Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.DoctorsAddress ----------------
	<VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
	Public ReadOnly Property PupilID_DoctorsAddress As String
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return "(DoctorsAddress Value)"
			' The attribute's MaxLength of 1000 is larger than the 256 used for the name and
			' surgery; the getter itself applies no limit.
			Return PupilID_PupilLK?.DoctorsAddress
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsAddress_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_DoctorsAddress", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						' The same Nothing-or-empty test as the other doctor fields, so an
						' unlinked line hides this field in Design mode.
						If (Me.PupilID_DoctorsAddress = "") Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.DoctorsTelNo ----------------
	<VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
	Public ReadOnly Property PupilID_DoctorsTelNo As String
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return "(DoctorsTelNo Value)"
			' Returns the telephone number as stored text, with no formatting or validation. The
			' attribute's MaxLength of 20 is not checked here.
			Return PupilID_PupilLK?.DoctorsTelNo
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_DoctorsTelNo", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
			Return lbldsc
		End Get
	End Property
	Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If (Me.PupilID_DoctorsTelNo = "") Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

	'---------------- tblPupil.AssistedPurchaseDate ----------------
	<VSEditor("tblPupil", "AssistedPurchaseDate")>
	Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
		Get
			'----- Include a validation check to prevent problems after the class has been dropped in the designer.
			If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
			' Follows the same nullable-date pattern as the consent dates, reading
			' AssistedPurchaseDate from the linked pupil.
			Return PupilID_PupilLK?.AssistedPurchaseDate
		End Get
	End Property
	Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
		Get
			Dim vAlue As String = ""
			If (UserGetFormattedValue("PupilID_AssistedPurchaseDate", vAlue) = False) Then
				If (PupilID_AssistedPurchaseDate.HasValue = True) Then
					' Uses the same dd-MMM-yy pattern and UI culture as the consent dates, so
					' every date in this file displays alike unless a user formatter supplies the
					' text.
					vAlue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
				End If
			End If
			Return vAlue
		End Get
	End Property
	Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
		Get
			Dim lbldsc As String = ""
			If UserGetLabelDsc("PupilID_AssistedPurchaseDate", lbldsc) = False Then lbldsc = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
			Return lbldsc
		End Get
	End Property
	''' <summary>
	''' Under Notspecified this hides only in Design mode with no purchase date; otherwise the field
	''' shows.
	''' </summary>
	Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If (Me.ViewMode = DataEditModeEnum.Design) Then
						If Me.PupilID_AssistedPurchaseDate.HasValue = False Then
							Return False
						End If
					End If
					Return True
					'
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
					'
				Case Else
					Return False
			End Select
		End Get
	End Property

#End Region

#Region " 'LKRemission' Properties "

	'---------------- tblRemission.RemissionDsc ----------------
	<VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
	Public ReadOnly Property Remission_RemissionDsc As String
		Get
			' The placeholder check is the same as for the pupil fields, but the value comes from
			' Remission_RemissionLK, a separate lookup. With no remission linked, the description
			' is Nothing.
			If (Bootstrapper.IsDesignMode = True) Then Return "(RemissionDsc Value)"
			Return Remission_RemissionLK?.RemissionDsc
		End Get
	End Property
	Public ReadOnly Property Remission_RemissionDsc_Label As String
		Get
			Dim lbldsc As String = ""
			' XperiosLANGUAGE is the same XperiosLanguage used above, because VB identifiers are
			' case-insensitive. The default text is "Remission" rather than a spaced form of the
			' column name, while the override key stays "Remission_RemissionDsc".
			If (UserGetLabelDsc("Remission_RemissionDsc", lbldsc) = False) Then lbldsc = XperiosLANGUAGE.GetLanguageString("RemissionDsc", "Remission")
			Return lbldsc
		End Get
	End Property

#End Region

#End Region

End Class
