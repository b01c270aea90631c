' Exposes one working-time record to a bound view. For the record's ID, contact, start date and
' each weekday's morning and afternoon flag, start and finish, it offers the raw value, a display
' label, a visibility flag and, for dates, a formatted string. The record sits in the base class's
' LKBaseModel and is read through LKWorkingTimeModel, and every value getter returns a fixed
' placeholder when the designer is running or no record is loaded. Labels, formatted text and
' visibility each first ask a user-code hook on the base class, keyed by the field name, and use
' the language table, a dd-MMM-yy pattern or a default rule only when that hook declines.
' EnsureItemLoadedAsync fetches the record from WorkingTimeProxy, and the values show real data
' only once it has completed successfully.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Implements ILKWorkingTimeViewModel on top of LKBaseViewModel. The class declares no fields of
''' its own: all state is the single model held by the base class, and every property below is
''' recomputed from it on each read.
''' </summary>
Public Class LKWorkingTimeViewModel
	Inherits LKBaseViewModel
	Implements ILKWorkingTimeViewModel

	''' <summary>
	''' Typed view of the base class's LKBaseModel. The getter returns the base value as this type.
	''' The setter writes through to the base and raises PropertyChanged under the name
	''' LKWorkingTimeModel alone; no notice for the derived properties such as SundayAM or
	''' MondayAMStart_Formatted is raised here.
	''' </summary>
	Public Property LKWorkingTimeModel() As LKWorkingTimeModel Implements ILKWorkingTimeViewModel.LKWorkingTimeModel
		Get
			Return Me.LKBaseModel
		End Get
		Set(ByVal value As LKWorkingTimeModel)
			Me.LKBaseModel = value
			Me.RaisePropertyChanged("LKWorkingTimeModel")
		End Set
	End Property

	''' <summary>
	''' Overrides the base ID. In design mode, or before a record is loaded, it returns a GUID
	''' parsed from a fixed literal instead of touching the model, so the designer and an empty view
	''' model can read it without a null reference. Otherwise it passes the model's ID through.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return Me.LKWorkingTimeModel.ID
		End Get
	End Property

	''' <summary>
	''' Label lookup in two steps. A user-code label for the key WorkingTime wins. When
	''' UserGetLabelDsc returns False, the text comes from XperiosLanguage under the same key, with
	''' Working Time as the fallback. The variable starts as an empty string, and when the hook
	''' reports True it is returned as the call left it.
	''' </summary>
	Public ReadOnly Property WorkingTime_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("WorkingTime", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("WorkingTime", "Working Time")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Maps the hook's verdict for WorkingTime to a Boolean. Hide gives False, while Show and
	''' Notspecified give True. Any value outside those three cases also gives False, so only the
	''' explicit cases can show the field.
	''' </summary>
	Public ReadOnly Property WorkingTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WorkingTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Same design-mode and no-record guard as ID. When a record is loaded, the contact GUID comes
	''' straight from the model.
	''' </summary>
	Public ReadOnly Property ContactID() As Guid Implements ILKWorkingTimeViewModel.ContactID
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			End If
			Return Me.LKWorkingTimeModel.ContactID
		End Get
	End Property

	''' <summary>
	''' Resolved like WorkingTime_Label, with the key ContactID and Contact ID as the language-table
	''' fallback.
	''' </summary>
	Public ReadOnly Property ContactID_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("ContactID", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Under Notspecified, ContactID shows even when no record is loaded and ContactID returns only
	''' the placeholder GUID.
	''' </summary>
	Public ReadOnly Property ContactID_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Start date of the working-time record. Unlike the weekday times it is a non-nullable Date,
	''' so it cannot report a missing value; the designer and an unloaded record both yield 1
	''' January 2000.
	''' </summary>
	Public ReadOnly Property AsFrom() As Date Implements ILKWorkingTimeViewModel.AsFrom
		Get
			' The fallback date is built from its year, month and day, so it does not depend
			' on the current culture.
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			Return Me.LKWorkingTimeModel.AsFrom
		End Get
	End Property

	''' <summary>
	''' A user-code format for the key AsFrom wins. Otherwise the date is written with dd-MMM-yy in
	''' the current UI culture. Example: the placeholder 1 January 2000 becomes 01-Jan-00 under an
	''' English UI culture.
	''' </summary>
	Public ReadOnly Property AsFrom_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("AsFrom", sValue) Then
				' Month abbreviations follow CurrentUICulture, not CurrentCulture. The two-digit
				' yy drops the century, so the years 1900 and 2000 both print as 00.
				sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AsFrom)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label for AsFrom. Its language-table fallback, As From, is spaced unlike the weekday time
	''' fallbacks further down.
	''' </summary>
	Public ReadOnly Property AsFrom_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("AsFrom", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("AsFrom", "As From")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Under Notspecified, AsFrom hides only when it equals Nothing. For a Date, Nothing is the
	''' default value: midnight on 1 January of year 1. The placeholder 1 January 2000 is not equal
	''' to it, so the designer and an unloaded view model keep the field visible; only a loaded
	''' record that holds the default date hides it.
	''' </summary>
	Public ReadOnly Property AsFrom_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AsFrom")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.AsFrom = Nothing Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Whether the Sunday morning slot is set. It is False in design mode or with no record, and
	''' otherwise the model's own flag.
	''' </summary>
	Public ReadOnly Property SundayAM() As Boolean Implements ILKWorkingTimeViewModel.SundayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.SundayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed SundayAM, with Sunday AM as the language fallback.
	''' </summary>
	Public ReadOnly Property SundayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("SundayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("SundayAM", "Sunday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Visibility of the Sunday morning flag. Notspecified shows it whatever its value, because a
	''' False flag is still meaningful; only the nullable time fields below tie visibility to having
	''' a value.
	''' </summary>
	Public ReadOnly Property SundayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Sunday morning start as a nullable Date. Design mode or no record yields 1 January 2000,
	''' which has a value, so the dependent _Formatted and _Visible members treat that placeholder
	''' as a real entry. With a record loaded, the model's value is returned, or an empty nullable
	''' when the model holds none.
	''' </summary>
	Public ReadOnly Property SundayAMStart() As Date? Implements ILKWorkingTimeViewModel.SundayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SundayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.SundayAMStart
				End If
			End If
			' In a Date? getter, Return Nothing produces an empty nullable, not the Date default,
			' so callers see HasValue as False.
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' The user-code hook wins. Otherwise text is produced only when the start has a value, and an
	''' empty value returns the initial empty string. String.Format receives the nullable boxed to
	''' its underlying Date, so dd-MMM-yy applies: the output holds day, month and two-digit year,
	''' with no hour or minute.
	''' </summary>
	Public ReadOnly Property SundayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SundayAMStart", sValue) Then
				If Me.SundayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label for the Sunday morning start. Every label in this class uses the same two-step lookup,
	''' keyed by the property's name stem.
	''' </summary>
	Public ReadOnly Property SundayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SundayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SundayAMStart", "Sunday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when SundayAMStart has a value. Trace: with no record, the
	''' start is 1 January 2000, HasValue is True and the field shows. With a loaded record whose
	''' start is empty, HasValue is False and it hides.
	''' </summary>
	Public ReadOnly Property SundayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SundayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Sunday morning finish follows the start's rules: the placeholder 1 January 2000 without a
	''' record, otherwise the model's value or an empty nullable.
	''' </summary>
	Public ReadOnly Property SundayAMFinish() As Date? Implements ILKWorkingTimeViewModel.SundayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SundayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.SundayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' An empty finish with no user-code format yields an empty string, not a formatted
	''' placeholder.
	''' </summary>
	Public ReadOnly Property SundayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SundayAMFinish", sValue) Then
				If Me.SundayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SundayAMFinish.
	''' </summary>
	Public ReadOnly Property SundayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SundayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SundayAMFinish", "Sunday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to SundayAMFinish having a value under Notspecified, independently of whether SundayAM
	''' is set.
	''' </summary>
	Public ReadOnly Property SundayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SundayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Sunday afternoon flag, read with the same design-mode and no-record guard as SundayAM.
	''' </summary>
	Public ReadOnly Property SundayPM() As Boolean Implements ILKWorkingTimeViewModel.SundayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.SundayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed SundayPM, with Sunday PM as the fallback.
	''' </summary>
	Public ReadOnly Property SundayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("SundayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("SundayPM", "Sunday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Stays visible under Notspecified even when the flag is False.
	''' </summary>
	Public ReadOnly Property SundayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Sunday afternoon start: the placeholder date without a record, otherwise the model's
	''' nullable value.
	''' </summary>
	Public ReadOnly Property SundayPMStart() As Date? Implements ILKWorkingTimeViewModel.SundayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SundayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.SundayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Example: with no record and no user-code format, under an English UI culture, this returns
	''' 01-Jan-00, because the placeholder counts as a value.
	''' </summary>
	Public ReadOnly Property SundayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SundayPMStart", sValue) Then
				If Me.SundayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SundayPMStart.
	''' </summary>
	Public ReadOnly Property SundayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SundayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SundayPMStart", "Sunday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified only for a loaded record whose afternoon start is empty.
	''' </summary>
	Public ReadOnly Property SundayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SundayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Sunday afternoon finish, same rules as the other nullable times.
	''' </summary>
	Public ReadOnly Property SundayPMFinish() As Date? Implements ILKWorkingTimeViewModel.SundayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SundayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.SundayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Empty string when the finish is empty and no user-code format applies.
	''' </summary>
	Public ReadOnly Property SundayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SundayPMFinish", sValue) Then
				If Me.SundayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SundayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SundayPMFinish.
	''' </summary>
	Public ReadOnly Property SundayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SundayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SundayPMFinish", "Sunday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' An explicit Hide or Show from the user-code hook overrides the HasValue test; the test runs
	''' only under Notspecified.
	''' </summary>
	Public ReadOnly Property SundayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SundayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SundayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday morning flag. Without a loaded record it reads False, not the model.
	''' </summary>
	Public ReadOnly Property MondayAM() As Boolean Implements ILKWorkingTimeViewModel.MondayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.MondayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayAM.
	''' </summary>
	Public ReadOnly Property MondayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("MondayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("MondayAM", "Monday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Flag visibility ignores the flag's value; only Hide, or a value outside the three named
	''' cases, hides it.
	''' </summary>
	Public ReadOnly Property MondayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday morning start: 1 January 2000 in design mode or without a record, otherwise the
	''' model's value or an empty nullable.
	''' </summary>
	Public ReadOnly Property MondayAMStart() As Date? Implements ILKWorkingTimeViewModel.MondayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.MondayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.MondayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatting of this start is skipped when it is empty; a user-code format, when present, is
	''' returned even for an empty start.
	''' </summary>
	Public ReadOnly Property MondayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("MondayAMStart", sValue) Then
				If Me.MondayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayAMStart, with Monday AMStart as the fallback.
	''' </summary>
	Public ReadOnly Property MondayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("MondayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("MondayAMStart", "Monday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when MondayAMStart has a value.
	''' </summary>
	Public ReadOnly Property MondayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.MondayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday morning finish, read like the start.
	''' </summary>
	Public ReadOnly Property MondayAMFinish() As Date? Implements ILKWorkingTimeViewModel.MondayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.MondayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.MondayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Example: under an English UI culture, the placeholder finish prints 01-Jan-00.
	''' </summary>
	Public ReadOnly Property MondayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("MondayAMFinish", sValue) Then
				If Me.MondayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayAMFinish.
	''' </summary>
	Public ReadOnly Property MondayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("MondayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("MondayAMFinish", "Monday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified when the model's Monday morning finish is empty.
	''' </summary>
	Public ReadOnly Property MondayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.MondayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday afternoon flag, guarded like the other flags.
	''' </summary>
	Public ReadOnly Property MondayPM() As Boolean Implements ILKWorkingTimeViewModel.MondayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.MondayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayPM.
	''' </summary>
	Public ReadOnly Property MondayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("MondayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("MondayPM", "Monday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified regardless of whether the flag is set.
	''' </summary>
	Public ReadOnly Property MondayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday afternoon start: placeholder date without a record, the model's nullable value with
	''' one.
	''' </summary>
	Public ReadOnly Property MondayPMStart() As Date? Implements ILKWorkingTimeViewModel.MondayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.MondayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.MondayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Returns the user-code text if the hook supplies it; otherwise the dd-MMM-yy date, or an
	''' empty string for an empty value.
	''' </summary>
	Public ReadOnly Property MondayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("MondayPMStart", sValue) Then
				If Me.MondayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayPMStart.
	''' </summary>
	Public ReadOnly Property MondayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("MondayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("MondayPMStart", "Monday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Depends on MondayPMStart, so the designer always shows this field under Notspecified.
	''' </summary>
	Public ReadOnly Property MondayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.MondayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Monday afternoon finish; an empty model value comes back as an empty nullable.
	''' </summary>
	Public ReadOnly Property MondayPMFinish() As Date? Implements ILKWorkingTimeViewModel.MondayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.MondayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.MondayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' The UI culture is read on every call, so a culture change shows up the next time the binding
	''' reads this property.
	''' </summary>
	Public ReadOnly Property MondayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("MondayPMFinish", sValue) Then
				If Me.MondayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", MondayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed MondayPMFinish.
	''' </summary>
	Public ReadOnly Property MondayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("MondayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("MondayPMFinish", "Monday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when MondayPMFinish has a value.
	''' </summary>
	Public ReadOnly Property MondayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("MondayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.MondayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday morning flag; False without a record.
	''' </summary>
	Public ReadOnly Property TuesdayAM() As Boolean Implements ILKWorkingTimeViewModel.TuesdayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.TuesdayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayAM.
	''' </summary>
	Public ReadOnly Property TuesdayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("TuesdayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("TuesdayAM", "Tuesday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Same mapping as every flag: Hide hides, Show and Notspecified show, and anything else hides.
	''' </summary>
	Public ReadOnly Property TuesdayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday morning start. The guard returns before the model is dereferenced, so an unloaded
	''' view model never raises a null reference here.
	''' </summary>
	Public ReadOnly Property TuesdayAMStart() As Date? Implements ILKWorkingTimeViewModel.TuesdayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.TuesdayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.TuesdayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Tuesday morning start; an empty string when there is no value and no override.
	''' </summary>
	Public ReadOnly Property TuesdayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("TuesdayAMStart", sValue) Then
				If Me.TuesdayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayAMStart.
	''' </summary>
	Public ReadOnly Property TuesdayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("TuesdayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("TuesdayAMStart", "Tuesday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Tuesday morning start.
	''' </summary>
	Public ReadOnly Property TuesdayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.TuesdayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday morning finish, read like the start.
	''' </summary>
	Public ReadOnly Property TuesdayAMFinish() As Date? Implements ILKWorkingTimeViewModel.TuesdayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.TuesdayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.TuesdayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Prints day, month and year only, so two finishes on the same day with different times give
	''' identical text.
	''' </summary>
	Public ReadOnly Property TuesdayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("TuesdayAMFinish", sValue) Then
				If Me.TuesdayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayAMFinish.
	''' </summary>
	Public ReadOnly Property TuesdayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("TuesdayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("TuesdayAMFinish", "Tuesday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to TuesdayAMFinish having a value under Notspecified.
	''' </summary>
	Public ReadOnly Property TuesdayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.TuesdayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday afternoon flag from the model, or False without one.
	''' </summary>
	Public ReadOnly Property TuesdayPM() As Boolean Implements ILKWorkingTimeViewModel.TuesdayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.TuesdayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayPM.
	''' </summary>
	Public ReadOnly Property TuesdayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("TuesdayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("TuesdayPM", "Tuesday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified whether the flag is True or False.
	''' </summary>
	Public ReadOnly Property TuesdayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday afternoon start, with the shared placeholder of 1 January 2000.
	''' </summary>
	Public ReadOnly Property TuesdayPMStart() As Date? Implements ILKWorkingTimeViewModel.TuesdayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.TuesdayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.TuesdayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Tuesday afternoon start; the hook result is kept whenever the hook returns True.
	''' </summary>
	Public ReadOnly Property TuesdayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("TuesdayPMStart", sValue) Then
				If Me.TuesdayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayPMStart.
	''' </summary>
	Public ReadOnly Property TuesdayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("TuesdayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("TuesdayPMStart", "Tuesday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when TuesdayPMStart has a value.
	''' </summary>
	Public ReadOnly Property TuesdayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.TuesdayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Tuesday afternoon finish; an empty model value becomes an empty nullable.
	''' </summary>
	Public ReadOnly Property TuesdayPMFinish() As Date? Implements ILKWorkingTimeViewModel.TuesdayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.TuesdayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.TuesdayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Empty string for an empty finish without a user-code format.
	''' </summary>
	Public ReadOnly Property TuesdayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("TuesdayPMFinish", sValue) Then
				If Me.TuesdayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed TuesdayPMFinish.
	''' </summary>
	Public ReadOnly Property TuesdayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("TuesdayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("TuesdayPMFinish", "Tuesday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Tuesday afternoon finish.
	''' </summary>
	Public ReadOnly Property TuesdayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("TuesdayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.TuesdayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday morning flag; False in design mode.
	''' </summary>
	Public ReadOnly Property WednesdayAM() As Boolean Implements ILKWorkingTimeViewModel.WednesdayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.WednesdayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayAM.
	''' </summary>
	Public ReadOnly Property WednesdayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("WednesdayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("WednesdayAM", "Wednesday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Visibility for the Wednesday morning flag, with the standard three-case mapping.
	''' </summary>
	Public ReadOnly Property WednesdayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday morning start: the placeholder without a record, otherwise the model's value or an
	''' empty nullable.
	''' </summary>
	Public ReadOnly Property WednesdayAMStart() As Date? Implements ILKWorkingTimeViewModel.WednesdayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.WednesdayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.WednesdayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Example: with no record and an English UI culture, this gives 01-Jan-00.
	''' </summary>
	Public ReadOnly Property WednesdayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("WednesdayAMStart", sValue) Then
				If Me.WednesdayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayAMStart.
	''' </summary>
	Public ReadOnly Property WednesdayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("WednesdayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("WednesdayAMStart", "Wednesday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when WednesdayAMStart has a value.
	''' </summary>
	Public ReadOnly Property WednesdayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.WednesdayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday morning finish, same fallbacks as the start.
	''' </summary>
	Public ReadOnly Property WednesdayAMFinish() As Date? Implements ILKWorkingTimeViewModel.WednesdayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.WednesdayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.WednesdayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Wednesday morning finish; an empty value yields an empty string.
	''' </summary>
	Public ReadOnly Property WednesdayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("WednesdayAMFinish", sValue) Then
				If Me.WednesdayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayAMFinish.
	''' </summary>
	Public ReadOnly Property WednesdayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("WednesdayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("WednesdayAMFinish", "Wednesday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified when the finish is empty.
	''' </summary>
	Public ReadOnly Property WednesdayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.WednesdayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday afternoon flag, guarded like the others.
	''' </summary>
	Public ReadOnly Property WednesdayPM() As Boolean Implements ILKWorkingTimeViewModel.WednesdayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.WednesdayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayPM.
	''' </summary>
	Public ReadOnly Property WednesdayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("WednesdayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("WednesdayPM", "Wednesday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Always visible under Notspecified.
	''' </summary>
	Public ReadOnly Property WednesdayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday afternoon start, from the model or the placeholder.
	''' </summary>
	Public ReadOnly Property WednesdayPMStart() As Date? Implements ILKWorkingTimeViewModel.WednesdayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.WednesdayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.WednesdayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Uses the user-code format when present, otherwise dd-MMM-yy in the UI culture.
	''' </summary>
	Public ReadOnly Property WednesdayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("WednesdayPMStart", sValue) Then
				If Me.WednesdayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayPMStart.
	''' </summary>
	Public ReadOnly Property WednesdayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("WednesdayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("WednesdayPMStart", "Wednesday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only with a Wednesday afternoon start.
	''' </summary>
	Public ReadOnly Property WednesdayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.WednesdayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Wednesday afternoon finish; empty when the model holds none.
	''' </summary>
	Public ReadOnly Property WednesdayPMFinish() As Date? Implements ILKWorkingTimeViewModel.WednesdayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.WednesdayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.WednesdayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Wednesday afternoon finish; empty for an empty value.
	''' </summary>
	Public ReadOnly Property WednesdayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("WednesdayPMFinish", sValue) Then
				If Me.WednesdayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed WednesdayPMFinish.
	''' </summary>
	Public ReadOnly Property WednesdayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("WednesdayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("WednesdayPMFinish", "Wednesday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to WednesdayPMFinish having a value under Notspecified.
	''' </summary>
	Public ReadOnly Property WednesdayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("WednesdayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.WednesdayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday morning flag; False without a record.
	''' </summary>
	Public ReadOnly Property ThursdayAM() As Boolean Implements ILKWorkingTimeViewModel.ThursdayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.ThursdayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayAM.
	''' </summary>
	Public ReadOnly Property ThursdayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("ThursdayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("ThursdayAM", "Thursday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Standard flag visibility; the flag's value does not affect it.
	''' </summary>
	Public ReadOnly Property ThursdayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday morning start: the placeholder date without a record.
	''' </summary>
	Public ReadOnly Property ThursdayAMStart() As Date? Implements ILKWorkingTimeViewModel.ThursdayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.ThursdayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.ThursdayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Thursday morning start; an empty value and no override give an empty string.
	''' </summary>
	Public ReadOnly Property ThursdayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("ThursdayAMStart", sValue) Then
				If Me.ThursdayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayAMStart.
	''' </summary>
	Public ReadOnly Property ThursdayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("ThursdayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("ThursdayAMStart", "Thursday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Thursday morning start.
	''' </summary>
	Public ReadOnly Property ThursdayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.ThursdayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday morning finish, read like the start.
	''' </summary>
	Public ReadOnly Property ThursdayAMFinish() As Date? Implements ILKWorkingTimeViewModel.ThursdayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.ThursdayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.ThursdayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Thursday morning finish, via the user-code hook first and then the culture-based
	''' pattern.
	''' </summary>
	Public ReadOnly Property ThursdayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("ThursdayAMFinish", sValue) Then
				If Me.ThursdayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayAMFinish.
	''' </summary>
	Public ReadOnly Property ThursdayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("ThursdayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("ThursdayAMFinish", "Thursday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when ThursdayAMFinish has a value.
	''' </summary>
	Public ReadOnly Property ThursdayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.ThursdayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday afternoon flag from the model.
	''' </summary>
	Public ReadOnly Property ThursdayPM() As Boolean Implements ILKWorkingTimeViewModel.ThursdayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.ThursdayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayPM.
	''' </summary>
	Public ReadOnly Property ThursdayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("ThursdayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("ThursdayPM", "Thursday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified whatever the flag holds.
	''' </summary>
	Public ReadOnly Property ThursdayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday afternoon start, with the shared placeholder and nullable rules.
	''' </summary>
	Public ReadOnly Property ThursdayPMStart() As Date? Implements ILKWorkingTimeViewModel.ThursdayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.ThursdayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.ThursdayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Example: with no record, the placeholder prints 01-Jan-00 under an English UI culture.
	''' </summary>
	Public ReadOnly Property ThursdayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("ThursdayPMStart", sValue) Then
				If Me.ThursdayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayPMStart.
	''' </summary>
	Public ReadOnly Property ThursdayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("ThursdayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("ThursdayPMStart", "Thursday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to ThursdayPMStart having a value under Notspecified.
	''' </summary>
	Public ReadOnly Property ThursdayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.ThursdayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Thursday afternoon finish; an empty nullable when the model has none.
	''' </summary>
	Public ReadOnly Property ThursdayPMFinish() As Date? Implements ILKWorkingTimeViewModel.ThursdayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.ThursdayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.ThursdayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Empty string for an empty finish without a user-code format.
	''' </summary>
	Public ReadOnly Property ThursdayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("ThursdayPMFinish", sValue) Then
				If Me.ThursdayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ThursdayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed ThursdayPMFinish.
	''' </summary>
	Public ReadOnly Property ThursdayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("ThursdayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("ThursdayPMFinish", "Thursday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Thursday afternoon finish.
	''' </summary>
	Public ReadOnly Property ThursdayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ThursdayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.ThursdayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property


	''' <summary>
	''' Friday morning flag; False in design mode or without a record.
	''' </summary>
	Public ReadOnly Property FridayAM() As Boolean Implements ILKWorkingTimeViewModel.FridayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.FridayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayAM.
	''' </summary>
	Public ReadOnly Property FridayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("FridayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("FridayAM", "Friday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Standard three-case mapping for the Friday morning flag.
	''' </summary>
	Public ReadOnly Property FridayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Friday morning start: the model's value, an empty nullable, or the placeholder date.
	''' </summary>
	Public ReadOnly Property FridayAMStart() As Date? Implements ILKWorkingTimeViewModel.FridayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.FridayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.FridayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Friday morning start; the format string is applied only when a value exists.
	''' </summary>
	Public ReadOnly Property FridayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("FridayAMStart", sValue) Then
				If Me.FridayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayAMStart.
	''' </summary>
	Public ReadOnly Property FridayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("FridayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("FridayAMStart", "Friday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when FridayAMStart has a value.
	''' </summary>
	Public ReadOnly Property FridayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.FridayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Friday morning finish, read like the start.
	''' </summary>
	Public ReadOnly Property FridayAMFinish() As Date? Implements ILKWorkingTimeViewModel.FridayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.FridayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.FridayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Friday morning finish, empty for an empty value.
	''' </summary>
	Public ReadOnly Property FridayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("FridayAMFinish", sValue) Then
				If Me.FridayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayAMFinish.
	''' </summary>
	Public ReadOnly Property FridayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("FridayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("FridayAMFinish", "Friday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Friday morning finish.
	''' </summary>
	Public ReadOnly Property FridayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.FridayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Friday afternoon flag from the model.
	''' </summary>
	Public ReadOnly Property FridayPM() As Boolean Implements ILKWorkingTimeViewModel.FridayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.FridayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayPM.
	''' </summary>
	Public ReadOnly Property FridayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("FridayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("FridayPM", "Friday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Always visible under Notspecified.
	''' </summary>
	Public ReadOnly Property FridayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Friday afternoon start, with the shared fallbacks.
	''' </summary>
	Public ReadOnly Property FridayPMStart() As Date? Implements ILKWorkingTimeViewModel.FridayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.FridayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.FridayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Uses the user-code format or dd-MMM-yy; empty when there is no start.
	''' </summary>
	Public ReadOnly Property FridayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("FridayPMStart", sValue) Then
				If Me.FridayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayPMStart.
	''' </summary>
	Public ReadOnly Property FridayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("FridayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("FridayPMStart", "Friday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to FridayPMStart having a value under Notspecified.
	''' </summary>
	Public ReadOnly Property FridayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.FridayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Friday afternoon finish; empty when the model holds none.
	''' </summary>
	Public ReadOnly Property FridayPMFinish() As Date? Implements ILKWorkingTimeViewModel.FridayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.FridayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.FridayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Example: with a record whose Friday afternoon finish is empty and no override, this returns
	''' an empty string.
	''' </summary>
	Public ReadOnly Property FridayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("FridayPMFinish", sValue) Then
				If Me.FridayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FridayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed FridayPMFinish.
	''' </summary>
	Public ReadOnly Property FridayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("FridayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("FridayPMFinish", "Friday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when FridayPMFinish has a value.
	''' </summary>
	Public ReadOnly Property FridayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("FridayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.FridayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday morning flag; False without a record.
	''' </summary>
	Public ReadOnly Property SaturdayAM() As Boolean Implements ILKWorkingTimeViewModel.SaturdayAM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.SaturdayAM
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayAM.
	''' </summary>
	Public ReadOnly Property SaturdayAM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("SaturdayAM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("SaturdayAM", "Saturday AM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Standard flag visibility for Saturday morning.
	''' </summary>
	Public ReadOnly Property SaturdayAM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayAM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday morning start: the placeholder date in design mode or without a record.
	''' </summary>
	Public ReadOnly Property SaturdayAMStart() As Date? Implements ILKWorkingTimeViewModel.SaturdayAMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SaturdayAMStart.HasValue Then
					Return Me.LKWorkingTimeModel.SaturdayAMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Saturday morning start; empty for an empty value without an override.
	''' </summary>
	Public ReadOnly Property SaturdayAMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SaturdayAMStart", sValue) Then
				If Me.SaturdayAMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayAMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayAMStart.
	''' </summary>
	Public ReadOnly Property SaturdayAMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SaturdayAMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SaturdayAMStart", "Saturday AMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Saturday morning start.
	''' </summary>
	Public ReadOnly Property SaturdayAMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayAMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SaturdayAMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday morning finish, read like the start.
	''' </summary>
	Public ReadOnly Property SaturdayAMFinish() As Date? Implements ILKWorkingTimeViewModel.SaturdayAMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SaturdayAMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.SaturdayAMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Saturday morning finish in the current UI culture.
	''' </summary>
	Public ReadOnly Property SaturdayAMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SaturdayAMFinish", sValue) Then
				If Me.SaturdayAMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayAMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayAMFinish.
	''' </summary>
	Public ReadOnly Property SaturdayAMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SaturdayAMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SaturdayAMFinish", "Saturday AMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Visible under Notspecified only when SaturdayAMFinish has a value.
	''' </summary>
	Public ReadOnly Property SaturdayAMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayAMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SaturdayAMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday afternoon flag, the last of the fourteen half-day flags, guarded the same way.
	''' </summary>
	Public ReadOnly Property SaturdayPM() As Boolean Implements ILKWorkingTimeViewModel.SaturdayPM
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return False
			End If
			Return Me.LKWorkingTimeModel.SaturdayPM
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayPM.
	''' </summary>
	Public ReadOnly Property SaturdayPM_Label() As String
		Get
			Dim _sValue As String = ""
			If Not UserGetLabelDsc("SaturdayPM", _sValue) Then
				_sValue = XperiosLanguage.GetLanguageString("SaturdayPM", "Saturday PM")
			End If
			Return _sValue
		End Get
	End Property

	''' <summary>
	''' Shown under Notspecified whatever the flag holds.
	''' </summary>
	Public ReadOnly Property SaturdayPM_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayPM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday afternoon start, with the shared placeholder and nullable rules.
	''' </summary>
	Public ReadOnly Property SaturdayPMStart() As Date? Implements ILKWorkingTimeViewModel.SaturdayPMStart
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SaturdayPMStart.HasValue Then
					Return Me.LKWorkingTimeModel.SaturdayPMStart
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Saturday afternoon start; the placeholder prints 01-Jan-00 under an English UI
	''' culture.
	''' </summary>
	Public ReadOnly Property SaturdayPMStart_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SaturdayPMStart", sValue) Then
				If Me.SaturdayPMStart.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayPMStart)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayPMStart.
	''' </summary>
	Public ReadOnly Property SaturdayPMStart_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SaturdayPMStart", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SaturdayPMStart", "Saturday PMStart")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Tied to SaturdayPMStart having a value under Notspecified.
	''' </summary>
	Public ReadOnly Property SaturdayPMStart_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayPMStart")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SaturdayPMStart.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property

	''' <summary>
	''' Saturday afternoon finish; an empty nullable when the model has none.
	''' </summary>
	Public ReadOnly Property SaturdayPMFinish() As Date? Implements ILKWorkingTimeViewModel.SaturdayPMFinish
		Get
			If Bootstrapper.IsDesignMode OrElse Me.LKWorkingTimeModel Is Nothing Then
				Return New Date(2000, 1, 1)
			End If
			If Me.LKWorkingTimeModel IsNot Nothing Then
				If Me.LKWorkingTimeModel.SaturdayPMFinish.HasValue Then
					Return Me.LKWorkingTimeModel.SaturdayPMFinish
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Formatted Saturday afternoon finish; empty for an empty value without an override.
	''' </summary>
	Public ReadOnly Property SaturdayPMFinish_Formatted() As String
		Get
			Dim sValue As String = ""
			If Not UserGetFormattedValue("SaturdayPMFinish", sValue) Then
				If Me.SaturdayPMFinish.HasValue Then sValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SaturdayPMFinish)
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Label keyed SaturdayPMFinish.
	''' </summary>
	Public ReadOnly Property SaturdayPMFinish_Label() As String
		Get
			Dim sValue As String = ""
			If Not UserGetLabelDsc("SaturdayPMFinish", sValue) Then
				sValue = XperiosLanguage.GetLanguageString("SaturdayPMFinish", "Saturday PMFinish")
			End If
			Return sValue
		End Get
	End Property

	''' <summary>
	''' Hides under Notspecified for an empty Saturday afternoon finish.
	''' </summary>
	Public ReadOnly Property SaturdayPMFinish_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("SaturdayPMFinish")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Not Me.SaturdayPMFinish.HasValue Then Return False
					Return True
				Case Else
					Return False
			End Select

		End Get
	End Property
	''' <summary>
	''' Display name comes from the base class's GetDisplayName and is recomputed on each read.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Return GetDisplayName()
		End Get
	End Property
	''' <summary>
	''' Loads the record for the given ID into the view model, unless one is already held. The
	''' result is a ServerReplyContext: a fresh, default one when nothing failed, or the proxy's
	''' converted reply when the lookup failed.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		' An already loaded record is kept whatever ID is passed, so a call with a different ID
		' does not reload. To switch records, LKWorkingTimeModel must first be set to Nothing.
		If Me.LKWorkingTimeModel IsNot Nothing Then Return New ServerReplyContext

		' Awaits a lookup on a new WorkingTimeProxy. Until this completes, the value properties
		' still return their no-record placeholders.
		Dim theResult = Await New WorkingTimeProxy().WorkingTimeLookupItemAsync(ID)
		' On failure, the proxy's reply is converted and returned, and the model stays as it was,
		' so a later call tries the lookup again.
		If Not theResult.Success Then Return theResult.ToServerReplyContext

		' Assigned through the property, so the base model is set and PropertyChanged is raised
		' for LKWorkingTimeModel.
		Me.LKWorkingTimeModel = theResult.Model

		' A successful load returns the same default ServerReplyContext as the already-loaded
		' path.
		Return New ServerReplyContext
	End Function
End Class
