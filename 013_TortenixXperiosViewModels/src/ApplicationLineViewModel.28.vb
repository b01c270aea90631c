' Exposes, for three foreign keys on an application line (HireInformationForm,
' MedicalInformationForm and PupilID), the lookup view model each key points to, plus read-only
' columns taken from that lookup. Each group follows one pattern: a lookup property resolves and
' caches the related item in an m_ field, derived properties read from it, _Label properties let
' UserGetLabelDsc override a language-string default, and _Visible properties turn
' UserCodeCheckVisibility results into a Boolean. Lookup setters write the chosen item's ID back
' into the key field and flag the change on the parent collection when attached, otherwise on the
' line itself. In design mode the derived properties return placeholder values instead of touching
' lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "HireInformationForm_TortenixFormLK"
#Region "User Visibility"
	''' <summary>
	''' Per-option visibility for the form-type choices. Hidden and any unrecognised result give
	''' False. Visible and ModeDependent both give True, so unlike the field-level checks further
	''' down, ModeDependent never hides an option in View mode.
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
		Get
			' The key joins the field name and the option name, so each option can be configured
			' on its own.
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_AuditionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping. By name this matches the "Event Application" caption (value 2) in the type
	''' formatter below.
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_EventApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_EventApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Exam Application" option (value 3 in the formatter).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_ExamApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Group Application" option (value 4).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_GroupApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Tuition Application" option (value 5).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_TuitionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Hire Application" option (value 6).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_HireApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_HireApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Record Card" option (value 7).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_RecordCard_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_RecordCard")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same mapping, for the "Note Of Interest" option (value 8).
	''' </summary>
	Public ReadOnly Property HireInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_NoteOfInterest")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region
	''' <summary>
	''' Design mode returns Nothing, which as a Boolean is False. When the lookup is Nothing the
	''' getter ends without a Return and yields the default False. So an unresolved form and a
	''' non-archived form read the same.
	''' </summary>
	<VSEditor("tblTortenixForm", "Archive")> Public ReadOnly Property HireInformationForm_Archive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			Else
				If Me.HireInformationForm_TortenixFormLK IsNot Nothing Then
					Return Me.HireInformationForm_TortenixFormLK.Archive
				End If

			End If
		End Get
	End Property

	''' <summary>
	''' If UserGetLabelDsc returns True, whatever it left in strValue is returned. Otherwise the
	''' language lookup for key "Archive" supplies the text, with "Archive" as the default.
	''' </summary>
	Public ReadOnly Property HireInformationForm_Archive_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("HireInformationForm_Archive", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' ModeDependent counts as visible here with no View-mode test, so the checkbox shows even when
	''' no form is resolved.
	''' </summary>
	Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region
#Region "MedicalInformationForm_TortenixFormLK"

	''' <summary>
	''' Resolves MedicalInformationForm to its LKTortenixFormViewModel. A cached item whose ID still
	''' matches is reused. Otherwise the lookup list is scanned: the parent collection's list when
	''' the line is in a collection, else the line's own. Example: the key is 5 and the cache holds
	''' ID 3, so the cache is cleared, the list is scanned, and the item with ID 5 is cached and
	''' returned. The next read is a cache hit.
	''' </summary>
	Public Property MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel
		Get
			If Me.MedicalInformationForm IsNot Nothing Then
				' The type test is exact, so a subclass of TortenixFormViewModel as parent does
				' not take this branch and falls through to the lookup list below. When it
				' matches, the parent's own LKTortenixFormViewModel is returned whatever
				' MedicalInformationForm holds, and the cached field is not touched.
				If ParentCollection IsNot Nothing AndAlso
					ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
				   ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
					Return DirectCast(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
				ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
					Return Nothing
				ElseIf ParentCollection Is Nothing AndAlso Me.TortenixFormLK Is Nothing Then
					Return Nothing
				End If
				' The empty Then branch is the cache hit: the field is kept and returned as is.
				If m_MedicalInformationForm_TortenixFormLK IsNot Nothing AndAlso
			   m_MedicalInformationForm_TortenixFormLK.ID = Me.MedicalInformationForm Then
				ElseIf ParentCollection IsNot Nothing Then
					' The cache is cleared before the scan, so if no item has the current ID the
					' getter returns Nothing rather than the previously cached item.
					m_MedicalInformationForm_TortenixFormLK = Nothing
					For Each Item As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
						If Item.ID = Me.MedicalInformationForm Then
							m_MedicalInformationForm_TortenixFormLK = Item
							Exit For
						End If
					Next

				Else
					m_MedicalInformationForm_TortenixFormLK = Nothing
					For Each Item As LKTortenixFormViewModel In Me.TortenixFormLK
						If Item.ID = Me.MedicalInformationForm Then
							m_MedicalInformationForm_TortenixFormLK = Item
							Exit For
						End If
					Next
				End If
				Return m_MedicalInformationForm_TortenixFormLK
			Else
				Return Nothing
			End If
		End Get
		Set(value As LKTortenixFormViewModel)
			' The value is stored first. The key is written back only when it differs, so
			' assigning the already-selected item does not flag a modification. Assigning Nothing
			' clears the cache but leaves MedicalInformationForm as it was, so the next read
			' resolves the old ID again.
			m_MedicalInformationForm_TortenixFormLK = value

			If m_MedicalInformationForm_TortenixFormLK IsNot Nothing AndAlso
				(Me.MedicalInformationForm Is Nothing OrElse
				Me.MedicalInformationForm <> m_MedicalInformationForm_TortenixFormLK.ID) Then
				Me.MedicalInformationForm = m_MedicalInformationForm_TortenixFormLK.ID
				' An attached line reports its change through ParentCollection.Modified, not its
				' own flag.
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' This property is only to simplifly the binding to the display value
	''' </summary>
	''' <returns></returns>
	Public ReadOnly Property MedicalInformationForm_DisplayName() As String
		Get
			' With no resolved lookup the getter ends without a Return and yields Nothing.
			If Bootstrapper.IsDesignMode Then
				Return "(DisplayName)"
			Else
				' The lookup getter runs twice here, once for the test and once for the read.
				' After the first call resolves, the second is a cache hit.
				If Me.MedicalInformationForm_TortenixFormLK IsNot Nothing Then
					Return Me.MedicalInformationForm_TortenixFormLk.DisplayName
				End If

			End If
		End Get
	End Property

	<VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)> Public ReadOnly Property MedicalInformationForm_TortenixFormDsc() As String
		Get
			' The placeholder is shown in design mode. At runtime an unresolved lookup yields
			' Nothing.
			If Bootstrapper.IsDesignMode Then
				Return "(TortenixFormDsc Value)"
			Else
				If Me.MedicalInformationForm_TortenixFormLK IsNot Nothing Then
					Return Me.MedicalInformationForm_TortenixFormLK.TortenixFormDsc
				End If

			End If
		End Get
	End Property

	Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("MedicalInformationForm_TortenixFormDsc", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Visible As Boolean
		Get
			' Only ModeDependent depends on data. It hides the field in View mode when the
			' description is empty, and keeps it visible in other modes.
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' VB string equality treats Nothing as "", so an unresolved lookup also hides
					' the field in View mode.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View AndAlso MedicalInformationForm_TortenixFormDsc = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns 1, which the formatter shows as "Audition Application". An unresolved
	''' lookup yields the Integer default 0.
	''' </summary>
	<VSEditor("tblTortenixForm", "TortenixFormType")> Public ReadOnly Property MedicalInformationForm_TortenixFormType() As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If Me.MedicalInformationForm_TortenixFormLK IsNot Nothing Then
					Return Me.MedicalInformationForm_TortenixFormLk.TortenixFormType
				End If

			End If
		End Get
	End Property


	''' <summary>
	''' This property is only to format the enum value selected
	''' </summary>
	''' <returns></returns>
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_Formatted() As String
		Get
			Dim strReturn As String = ""
			' UserGetFormattedValue gets first say. Without an override, the switch maps 1 to 8 to
			' fixed English captions that do not go through XperiosLanguage. Example: type 6 gives
			' "Hire Application". Any other value, including 0 from an unresolved lookup, gives
			' "".
			If Not UserGetFormattedValue("MedicalInformationForm_TortenixFormType", strReturn) Then
				Select Case Me.MedicalInformationForm_TortenixFormType
					Case 1 : Return ("Audition Application")
					Case 2 : Return ("Event Application")
					Case 3 : Return ("Exam Application")
					Case 4 : Return ("Group Application")
					Case 5 : Return ("Tuition Application")
					Case 6 : Return ("Hire Application")
					Case 7 : Return ("Record Card")
					Case 8 : Return ("Note Of Interest")
					Case Else
						Return ("")
				End Select
			End If
			' Reached only when the override returned True, handing back the text it produced.
			Return strReturn
		End Get
	End Property

	Public ReadOnly Property MedicalInformationForm_TortenixFormType_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("MedicalInformationForm_TortenixFormType", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' For an Integer, comparing with Nothing means comparing with 0. So the field
					' hides in View mode when the type is 0, which includes an unresolved lookup.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View AndAlso Me.MedicalInformationForm_TortenixFormType = Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#Region "User Visibility"
	''' <summary>
	''' Same per-option mapping as the HireInformationForm group. The MedicalInformationForm prefix
	''' in the key lets these be configured separately.
	''' </summary>
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_AuditionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_EventApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_ExamApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_GroupApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_TuitionApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_HireApplication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_RecordCard")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property MedicalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_NoteOfInterest")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region
	''' <summary>
	''' Same behaviour as HireInformationForm_Archive: both design mode and an unresolved lookup
	''' read False.
	''' </summary>
	<VSEditor("tblTortenixForm", "Archive")> Public ReadOnly Property MedicalInformationForm_Archive() As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return Nothing
			Else
				If Me.MedicalInformationForm_TortenixFormLK IsNot Nothing Then
					Return Me.MedicalInformationForm_TortenixFormLk.Archive
				End If

			End If
		End Get
	End Property

	Public ReadOnly Property MedicalInformationForm_Archive_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("MedicalInformationForm_Archive", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' As with the other Archive field, ModeDependent is always visible.
	''' </summary>
	Public ReadOnly Property MedicalInformationForm_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MedicalInformationForm_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region
#Region "PupilID_PupilLK"
	''' <summary>
	''' Unlike MedicalInformationForm, no list is scanned here. On a cache miss,
	''' EnsurePupilID_PupilLKLoadedAsync is started on the thread pool and not awaited. The getter
	''' returns at once with whatever m_PupilID_PupilLK holds at that moment, so callers must cope
	''' with Nothing or with an item whose ID differs from PupilID.
	''' </summary>
	Public Property PupilID_PupilLK As LKPupilViewModel
		Get
			If Me.PupilID IsNot Nothing Then
				If m_PupilID_PupilLK IsNot Nothing AndAlso
			   m_PupilID_PupilLK.ID = Me.PupilID Then
				Else
					' Every read that misses starts another run. For example, PupilID_DisplayName
					' reads this getter twice and can start two.
					Task.Run(Function() EnsurePupilID_PupilLKLoadedAsync())
				End If

			Else
				' Clearing the field when there is no PupilID keeps an old pupil from being
				' returned once a new ID is set.
				m_PupilID_PupilLK = Nothing
			End If
			Return m_PupilID_PupilLK
		End Get
		Set(value As LKPupilViewModel)
			' Same write-back rule as the medical-form setter. Assigning Nothing clears the field,
			' then the next read with a PupilID starts a load again.
			m_PupilID_PupilLK = value
			If m_PupilID_PupilLK IsNot Nothing AndAlso
				(Me.PupilID Is Nothing OrElse
				Me.PupilID <> m_PupilID_PupilLK.ID) Then
				Me.PupilID = m_PupilID_PupilLK.ID
				If Me.Attached Then
					Me.ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' This property is only to simplifly the binding to the display value
	''' </summary>
	''' <returns></returns>
	Public ReadOnly Property PupilID_DisplayName() As String
		Get
			' Returns Nothing while the pupil lookup is unresolved, for example while a started
			' load has not yet filled the field.
			If Bootstrapper.IsDesignMode Then
				Return "(DisplayName)"
			Else
				If Me.PupilID_PupilLK IsNot Nothing Then
					Return Me.PupilID_PupilLk.DisplayName
				End If

			End If
		End Get
	End Property

	''' <summary>
	''' Design mode gives 1. An unresolved pupil gives the Integer default 0.
	''' </summary>
	<VSEditor("tblPupil", "PupilNo")> Public ReadOnly Property PupilID_PupilNo() As Integer
		Get
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				If Me.PupilID_PupilLK IsNot Nothing Then
					Return Me.PupilID_PupilLk.PupilNo
				End If

			End If
		End Get
	End Property


	Public ReadOnly Property PupilID_PupilNo_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("PupilID_PupilNo", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' In View mode, a PupilNo of 0 hides the field. This includes the time before
					' the pupil lookup is available.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View AndAlso PupilID_PupilNo = Nothing Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' MaxLength 30 comes from the tblContact column, unlike the other pupil fields, which map to
	''' tblPupil.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property PupilID_LastName() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			Else
				If Me.PupilID_PupilLK IsNot Nothing Then
					Return Me.PupilID_PupilLk.LastName
				End If

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("PupilID_LastName", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property PupilID_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' A Nothing last name equals "" under VB string comparison, so an unresolved
					' pupil hides this field in View mode.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View AndAlso PupilID_LastName = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Design mode returns the placeholder. At runtime an unresolved pupil yields Nothing.
	''' </summary>
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)> Public ReadOnly Property PupilID_DietaryNeeds() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DietaryNeeds Value)"
			Else
				If Me.PupilID_PupilLK IsNot Nothing Then
					Return Me.PupilID_PupilLk.DietaryNeeds
				End If

			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("PupilID_DietaryNeeds", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ModeDependent
					' Hidden only in View mode with no dietary text. Edit modes keep it shown so
					' the value can be entered.
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View AndAlso PupilID_DietaryNeeds = "" Then
						Return False
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Same pattern as DietaryNeeds: placeholder in design mode, Nothing while the pupil is
	''' unresolved.
	''' </summary>
	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)> Public ReadOnly Property PupilID_MedicalNotes() As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(MedicalNotes Value)"
			Else
				If Me.PupilID_PupilLK IsNot Nothing Then
					Return Me.PupilID_PupilLk.MedicalNotes
				End If

			End If
		End Get
	End Property

	''' <summary>
	''' Falls back to the "MedicalNotes" language key, with "Medical Notes" as the default, when no
	''' user label is configured.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalNotes_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("PupilID_MedicalNotes", strValue) Then
				strValue = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
			End If
			Return strValue
		End Get
	End Property
#End Region

End Class
