Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.Utils
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel : Inherits ContactLedgerViewModel
#Region "Generated"

	''' <summary>
	''' Visibility rule for every field below: None hides, All shows, Default shows except where
	''' Search mode hides an empty value, and any other result hides.
	''' </summary>
	Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				' In Search mode the field shows only when a value is present. VB string
				' comparison treats Nothing as equal to "", so a null value also hides it.
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_EthnicitySelfIdentify <> "", True)
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Pupil fields read through the PupilID_PupilLK lookup. When no pupil is linked, flags read
	''' False, the same as an unset flag, and dates read Nothing.
	''' </summary>
	<VSEditor("tblPupil", "FSM")> Public ReadOnly Property PupilID_FSM As Boolean
		Get
			' Design mode returns fixed placeholder values so a designer can render the view
			' without loading data.
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.FSM
		End Get
	End Property
	
	''' <summary>
	''' A user-defined label wins. Otherwise the language string for the key is used, with the given
	''' English text as the fallback.
	''' </summary>
	Public ReadOnly Property PupilID_FSM_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_FSM", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("FSM", "FSM")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_FSM_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FSM")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				' Both branches return True because a Boolean has no empty state, so under Default
				' the flag shows in every view mode.
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "PupilPremium")> Public ReadOnly Property PupilID_PupilPremium As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.PupilPremium
		End Get
	End Property
	
	Public ReadOnly Property PupilID_PupilPremium_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_PupilPremium", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentDate1")> Public ReadOnly Property PupilID_ConsentDate1 As Date?
		Get
			' The placeholder is parsed from a string with the current culture, so every designer
			' preview shows the same non-empty date.
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate1
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
		Get
			' A user-defined formatted value, when one exists, takes precedence over the null
			' check and the built-in format below.
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate1", retVal) Then Return retVal
			' A missing date formats as "" rather than Nothing, so bound text never receives null.
			Dim val = PupilID_ConsentDate1 : If val Is Nothing Then Return ""
			' The pattern gives a two-digit day, an abbreviated month name and a two-digit year.
			' The month name comes from CurrentUICulture, not CurrentCulture, so it follows the
			' interface language.
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate1_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate1", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				' Under Default in Search mode, the date shows only when the pupil has a value for
				' it. Outside Search mode it always shows.
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate1 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property
	
	''' <summary>
	''' Same pattern as PupilID_ConsentDate1: design-mode placeholder, Nothing without a linked
	''' pupil, and otherwise the pupil's value.
	''' </summary>
	<VSEditor("tblPupil", "ConsentDate2")> Public ReadOnly Property PupilID_ConsentDate2 As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate2
		End Get
	End Property

	''' <summary>
	''' Same order as PupilID_ConsentDate1_Formatted: user format first, then "" for no value, then
	''' the UI-culture day-month-year pattern.
	''' </summary>
	Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
		Get
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate2", retVal) Then Return retVal
			Dim val = PupilID_ConsentDate2 : If val Is Nothing Then Return ""
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate2_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate2", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				' Same Search-mode rule as PupilID_ConsentDate1_Visible: an empty date is hidden
				' only when searching.
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate2 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property
	
	<VSEditor("tblPupil", "ConsentDate3")> Public ReadOnly Property PupilID_ConsentDate3 As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate3
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
		Get
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate3", retVal) Then Return retVal
			Dim val = PupilID_ConsentDate3 : If val Is Nothing Then Return ""
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate3_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate3", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate3 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property
	
	<VSEditor("tblPupil", "ConsentDate4")> Public ReadOnly Property PupilID_ConsentDate4 As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate4
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
		Get
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate4", retVal) Then Return retVal
			Dim val = PupilID_ConsentDate4 : If val Is Nothing Then Return ""
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate4_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate4", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate4 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property
	
	<VSEditor("tblPupil", "ConsentDate5")> Public ReadOnly Property PupilID_ConsentDate5 As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate5
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
		Get
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate5", retVal) Then Return retVal
			Dim val = PupilID_ConsentDate5 : If val Is Nothing Then Return ""
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate5_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate5", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate5 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property
	
	<VSEditor("tblPupil", "ConsentDate6")> Public ReadOnly Property PupilID_ConsentDate6 As Date?
		Get
			If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return Nothing
			Return childVM.ConsentDate6
		End Get
	End Property

	Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
		Get
			Dim retVal As String = "" : If Me.UserGetFormattedValue("PupilID_ConsentDate6", retVal) Then Return retVal
			Dim val = PupilID_ConsentDate6 : If val Is Nothing Then Return ""
			Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", val)
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate6_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentDate6", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, PupilID_ConsentDate6 IsNot Nothing, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same handling as PupilID_FSM: False in design mode or without a linked pupil, so a missing
	''' pupil cannot be told apart from consent not given.
	''' </summary>
	<VSEditor("tblPupil", "ConsentGiven1")> Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven1
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven1_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven1", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				' As with the other flags, Default never hides a Boolean field in Search mode.
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven2")> Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven2
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven2_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven2", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven3")> Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven3
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven3_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven3", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven4")> Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven4
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven4_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven4", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven5")> Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven5
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven5_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven5", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "ConsentGiven6")> Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
		Get
			If Bootstrapper.IsDesignMode Then Return False
			Dim childVM = Me.PupilID_PupilLK : If childVM Is Nothing Then Return False
			Return childVM.ConsentGiven6
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven6_Label As String
		Get
			Dim retVal As String = "" : If Me.UserGetLabelDsc("PupilID_ConsentGiven6", retVal) Then Return retVal
			Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
		End Get
	End Property
	
	Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
				Case TortenixCoreEnums.CheckVisibilityEnum.None : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.All : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.Search, True, True)
				Case Else : Return False
			End Select
		End Get
	End Property


	''' <summary>
	''' Resolves the remission lookup entry for the current Remission ID, in this order. A parent of
	''' exactly RemissionViewModel supplies its own entry. A missing lookup list gives Nothing. A
	''' cached entry is reused only while its ID still matches. Otherwise the first list entry with
	''' a matching ID is cached and returned.
	''' </summary>
	Public Property Remission_RemissionLK As LKRemissionViewModel
		Get
			If Remission IsNot Nothing Then
				' The GetType Is comparison matches the exact type only, so a parent of a type
				' derived from RemissionViewModel falls through to the list lookup.
				If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
					Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
				ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
					Return Nothing
				ElseIf ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
					Return Nothing
				Else
					If m_Remission_RemissionLK IsNot Nothing Then
						' An ID mismatch means Remission changed after caching; the empty branch
						' falls through so the lists below are searched again.
						If m_Remission_RemissionLK.ID <> Remission Then
						Else
							Return m_Remission_RemissionLK
						End If
					End If
					' Items in a collection share the parent's lookup list; a detached item
					' searches its own RemissionLK list instead.
					If ParentCollection IsNot Nothing Then
						For Each checkParentVM In ParentCollection.RemissionLK
							If checkParentVM.ID = Remission Then
								m_Remission_RemissionLK = checkParentVM
								Return m_Remission_RemissionLK
							End If
						Next
					Else
						For Each checkVM In RemissionLK
							If checkVM.ID = Remission Then
								m_Remission_RemissionLK = checkVM
								Return m_Remission_RemissionLK
							End If
						Next
					End If
				End If
			Else
				Return Nothing
			End If
			Return m_Remission_RemissionLK
		End Get
		Set(value As LKRemissionViewModel)
			' The cache is replaced even when value is Nothing, but Nothing leaves Remission and
			' the modified flags untouched.
			m_Remission_RemissionLK = value
			If value IsNot Nothing Then
				' Remission is nullable, so when it is Nothing the <> comparison yields Nothing,
				' which If treats as False; the explicit Is Nothing test is what lets a first
				' assignment through.
				If Remission <> value.ID OrElse (Remission Is Nothing) Then
					Remission = value.ID
					' An attached item marks its parent collection as modified rather than itself,
					' so saving goes through the collection.
					If Me.Attached Then
						ParentCollection.Modified = True
					Else
						Me.Modified = True
					End If
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property Remission_DisplayName As String
		Get
			' The placeholder text lets the designer show the field without a linked remission.
			If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			' With no linked remission this returns Nothing, not "", unlike the formatted date
			' properties.
			Dim childVM = Me.Remission_RemissionLK : If childVM Is Nothing Then Return Nothing
			Return childVM.DisplayName
		End Get
	End Property

	''' <summary>
	''' MaxLength of 50 is passed to the editor attribute for tblRemission.RemissionDsc; this
	''' property itself is read-only and does not enforce it.
	''' </summary>
	<VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
	Public ReadOnly Property Remission_RemissionDsc As String
		Get
			' Same design-mode and no-link handling as Remission_DisplayName, so both fields blank
			' out together when no remission matches.
			If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"
			Dim childVM = Me.Remission_RemissionLK : If childVM Is Nothing Then Return Nothing
			Return childVM.RemissionDsc
		End Get
	End Property


#End Region


End Class
