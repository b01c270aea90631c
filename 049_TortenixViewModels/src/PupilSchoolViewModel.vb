Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.ComponentModel.DataAnnotations

''' <summary>
''' View model for one row linking a pupil to a school or another place of education. Its own
''' fields read from ItemModel, or from the lookup row when no model is loaded. The SchoolID_
''' and PupilID_ fields are read-only copies taken from the cached school and pupil lookups.
''' </summary>
Public Class PupilSchoolViewModel
	Inherits ListModifyItemBaseViewModel

#Region "VIEWMODEL CODE"
	Private m_ParentCollection As PupilSchoolViewModelCollection

	Public Property ParentCollection As PupilSchoolViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set(value As PupilSchoolViewModelCollection)
			' Assigning the collection it already holds raises nothing and leaves
			' ParentListCollection unchanged. A new collection is also handed to the base
			' class as ParentListCollection.
			If ChangePropertyValue(Of PupilSchoolViewModelCollection)(m_ParentCollection, value) Then
				RaisePropertyChanged("ParentCollection")
				ParentListCollection = value
			End If
		End Set
	End Property

	''' <summary>
	''' Typed view of ItemModelBase. The cast fails if the base holds a model of another type,
	''' and the value is Nothing until a record is loaded or assigned.
	''' </summary>
	Public Property ItemModel() As PupilSchoolModel
		Get
			Return CType(ItemModelBase, PupilSchoolModel)
		End Get
		Set(value As PupilSchoolModel)
			ItemModelBase = value
		End Set
	End Property

	Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKPupilSchoolViewModel)

	''' <summary>
	''' Cast of LKViewModel as created in InitLookupViewModel. The field getters fall back to it
	''' only when ItemModel is Nothing.
	''' </summary>
	Public ReadOnly Property LKPupilSchoolViewModel As LKPupilSchoolViewModel
		Get
			Return CType(LKViewModel, LKPupilSchoolViewModel)
		End Get
	End Property

	Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
		Get
			' Nothing when the row has no owning collection.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property

	Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
		Get
			' Nothing when the row has no owning collection.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property

#End Region

#Region "PROPERTIES"

	'** Field  PupilSchool Start
	<VSEditor("tblPupilSchool", "PupilSchool")>
	Public Property PupilSchool() As Guid
		Get
			' In design mode neither the model nor the lookup is read, and an empty Guid is
			' returned.
			If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

			' A loaded record takes precedence. The lookup row is read only when no model is
			' set, and there the key column is named "ID", not "PupilSchool".
			If Not ItemModel Is Nothing Then
				Return ItemModel.PupilSchool
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					Return LKPupilSchoolViewModel.GetValue(Of Guid)("ID")
				Else
					' With neither a model nor a lookup row, Nothing converts to an empty
					' Guid.
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			' ItemModel must be set before any field is assigned. The setter reads and writes
			' the model directly and has no fallback to the lookup row.
			Dim oldvalue As Guid = ItemModel.PupilSchool

			' ChangePropertyValue writes through to the model field and returns True only when
			' the value differs, so the change notice fires only on a real change.
			If ChangePropertyValue(Of Guid)(ItemModel.PupilSchool, value, "PupilSchool") Then
				RaisePropertyChanged("PupilSchool")
			End If


			' The record is flagged as modified even when the assigned value equals the old
			' one.
			ItemModel.MarkAsModified()
			' An attached row reports the change to its collection; a detached row keeps the
			' flag itself.
			If Me.Attached Then
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			' oldvalue was captured before the write, so this call gets the value from before
			' the change.
			PropertyModified(Of Guid)("PupilSchool", oldvalue)
		End Set
	End Property

	Public ReadOnly Property PupilSchool_Label As String
		Get
			Dim dscstr As String = ""
			' A label supplied by UserGetLabelDsc wins. Otherwise the text string keyed by the
			' field name is used, with the given default text.
			If UserGetLabelDsc("PupilSchool", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("PupilSchool", "Pupil School")

		End Get
	End Property

	Public ReadOnly Property PupilSchool_Visible As Boolean
		Get

			' Enable_Hide and Enable_Show force the result. Inherit shows this field in every
			' view mode, and any other result hides it.
			Select Case UserCodeCheckVisibility("PupilSchool")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property PupilSchool_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("PupilSchool")
			' An empty tooltip from UserDefinedToolTip falls back to "Enter " plus the field
			' name. Nothing also takes this branch, because VB compares Nothing as equal to
			' "".
			If temp = "" Then temp = "Enter PupilSchool"
			Return temp

		End Get
	End Property
	'** Field End


	'** Field  SchoolID Start
	<VSEditor("tblPupilSchool", "SchoolID")>
	Public Property SchoolID() As Nullable(Of Guid)
		Get
			' Design mode returns a Nullable holding an empty Guid, not an empty Nullable.
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If Not ItemModel Is Nothing Then
				Return ItemModel.SchoolID
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					' Reads the "SchoolID" column of the lookup row, which is Nothing when no
					' school is linked.
					Return LKPupilSchoolViewModel.GetValue(Of Nullable(Of Guid))("SchoolID")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Nullable(Of Guid))
			' As with the other field setters, ItemModel must not be Nothing here.
			Dim oldvalue As Nullable(Of Guid) = ItemModel.SchoolID

			If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.SchoolID, value, "SchoolID") Then
				RaisePropertyChanged("SchoolID")
			End If


			ItemModel.MarkAsModified()
			If Me.Attached Then
				' The attached/detached rule is the same as for PupilSchool.
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			PropertyModified(Of Nullable(Of Guid))("SchoolID", oldvalue)
		End Set
	End Property

	Public ReadOnly Property SchoolID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("SchoolID", "School ID")

		End Get
	End Property

	''' <summary>
	''' This mirrors whether a school is linked. Unchecking clears SchoolID. Checking sets
	''' nothing, so the box reads as unchecked again until a school is actually chosen.
	''' </summary>
	Public Property SchoolID_IsChecked As Boolean
		Get
			Return SchoolID.HasValue
		End Get
		Set(value As Boolean)
			' The old state is read before any clear, so PropertyModified receives the state
			' from before the change.
			Dim OldValue As Boolean = SchoolID.HasValue

			If Not value Then
				SchoolID = Nothing
			End If


			RaisePropertyChanged("SchoolID_IsChecked")
			' SchoolID_Visible depends on SchoolID in ViewItem mode, so its notice is raised
			' along with the check box.
			RaisePropertyChanged("SchoolID_Visible")

			PropertyModified(Of Boolean)("SchoolID_IsChecked", OldValue)
		End Set
	End Property

	Public ReadOnly Property SchoolID_Visible As Boolean
		Get

			' Enable_Hide and Enable_Show force the result. Under Inherit, only ViewItem mode
			' hides an unlinked school; every other mode shows the field.
			Select Case UserCodeCheckVisibility("SchoolID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when no school is linked.
							If Not SchoolID.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property SchoolID_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("SchoolID")
			If temp = "" Then temp = "Enter SchoolID"
			Return temp

		End Get
	End Property
	'** Field End


	'** Field  PupilID Start
	<VSEditor("tblPupilSchool", "PupilID")>
	Public Property PupilID() As Guid
		Get
			' In design mode an empty Guid is returned without touching the model.
			If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

			If Not ItemModel Is Nothing Then
				Return ItemModel.PupilID
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					' Reads the "PupilID" column of the lookup row when no model is loaded.
					Return LKPupilSchoolViewModel.GetValue(Of Guid)("PupilID")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Guid)
			' ItemModel must be set before this setter runs.
			Dim oldvalue As Guid = ItemModel.PupilID

			If ChangePropertyValue(Of Guid)(ItemModel.PupilID, value, "PupilID") Then
				RaisePropertyChanged("PupilID")
			End If


			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			PropertyModified(Of Guid)("PupilID", oldvalue)
		End Set
	End Property

	Public ReadOnly Property PupilID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("PupilID", "Pupil ID")

		End Get
	End Property

	Public ReadOnly Property PupilID_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("PupilID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property PupilID_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("PupilID")
			If temp = "" Then temp = "Enter PupilID"
			Return temp

		End Get
	End Property
	'** Field End


	'** Field  EducationEstablishment Start
	<VSEditor("tblPupilSchool", "EducationEstablishment", MaxLength:=128)>
	Public Property EducationEstablishment() As String
		Get
			' In design mode a placeholder text is returned.
			If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"

			If Not ItemModel Is Nothing Then
				Return ItemModel.EducationEstablishment
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					' Reads the "EducationEstablishment" column of the lookup row when no
					' model is loaded.
					Return LKPupilSchoolViewModel.GetValue(Of String)("EducationEstablishment")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As String)
			' Nothing is ignored and the old text stays in place. To clear the field, an empty
			' string must be assigned instead.
			If value Is Nothing Then Return

			Dim oldvalue As String = ItemModel.EducationEstablishment

			If ChangePropertyValue(Of String)(ItemModel.EducationEstablishment, value, "EducationEstablishment") Then
				RaisePropertyChanged("EducationEstablishment")
			End If


			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			PropertyModified(Of String)("EducationEstablishment", oldvalue)
		End Set
	End Property

	Public ReadOnly Property EducationEstablishment_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("EducationEstablishment", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")

		End Get
	End Property

	Public ReadOnly Property EducationEstablishment_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("EducationEstablishment")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' Nothing compares as equal to "" in VB, so a null establishment
							' is hidden as well as an empty one.
							If EducationEstablishment = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property EducationEstablishment_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("EducationEstablishment")
			If temp = "" Then temp = "Enter EducationEstablishment"
			Return temp

		End Get
	End Property
	'** Field End


	Public ReadOnly Property StartDate_Formatted As String
		Get
			Dim fmtstr As String = ""

			' When this returns True, fmtstr keeps the text the override put into it.
			If UserGetFormattedValue("StartDate", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' StartDate is not nullable, so an unset date is still formatted, as the Date
				' default value. The pattern is a two-digit day, the month abbreviation of the
				' UI culture, and a two-digit year.
				fmtstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
			End If

			Return fmtstr
		End Get
	End Property

	'** Date Field  StartDate Start
	<VSEditor("tblPupilSchool", "StartDate")>
	Public Property StartDate() As Date
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

			If Not ItemModel Is Nothing Then
				Return ItemModel.StartDate
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					Return LKPupilSchoolViewModel.GetValue(Of Date)("StartDate")
				Else
					' Nothing converts to the Date default value, DateTime.MinValue.
					Return Nothing
				End If
			End If
		End Get
		Set(value As Date)
			' ItemModel must be set before StartDate is assigned.
			Dim oldvalue As Date = ItemModel.StartDate

			If ChangePropertyValue(Of Date)(ItemModel.StartDate, value, "StartDate") Then
				RaisePropertyChanged("StartDate")
				' StartDate_Formatted is computed and has no setter of its own, so its change
				' notice is raised here together with StartDate's.
				RaisePropertyChanged("StartDate_Formatted")
			End If


			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			PropertyModified(Of Date)("StartDate", oldvalue)
		End Set
	End Property

	Public ReadOnly Property StartDate_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("StartDate", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("StartDate", "Start Date")

		End Get
	End Property

	Public ReadOnly Property StartDate_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("StartDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' The literal #00:00:00# equals the Date default value, so in
							' ViewItem mode an unset StartDate is hidden rather than shown as
							' the default date.
							If StartDate = #00:00:00# Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property StartDate_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("StartDate")
			If temp = "" Then temp = "Enter StartDate"
			Return temp

		End Get
	End Property
	'** Date Field End


	Public ReadOnly Property EndDate_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("EndDate", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' The result stays empty when there is no end date. String.Format receives the
				' boxed inner Date, so the same pattern as StartDate applies.
				If EndDate.HasValue Then fmtstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
			End If

			Return fmtstr
		End Get
	End Property

	'** Date Field  EndDate Start
	<VSEditor("tblPupilSchool", "EndDate")>
	Public Property EndDate() As Nullable(Of Date)
		Get
			' Design mode returns a Nullable that holds a value, so the formatted and visible
			' paths show something.
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Date)("01-Jan-2000")

			If Not ItemModel Is Nothing Then
				Return ItemModel.EndDate
			Else
				If Not LKPupilSchoolViewModel Is Nothing Then
					' Reads the "EndDate" column of the lookup row, which is Nothing when the
					' link is open-ended.
					Return LKPupilSchoolViewModel.GetValue(Of Nullable(Of Date))("EndDate")
				Else
					Return Nothing
				End If
			End If
		End Get
		Set(value As Nullable(Of Date))
			' ItemModel must be set before EndDate is assigned.
			Dim oldvalue As Nullable(Of Date) = ItemModel.EndDate

			If ChangePropertyValue(Of Nullable(Of Date))(ItemModel.EndDate, value, "EndDate") Then
				RaisePropertyChanged("EndDate")
				' EndDate_Formatted is computed and has no setter, so its notice is raised
				' with EndDate's.
				RaisePropertyChanged("EndDate_Formatted")
			End If


			ItemModel.MarkAsModified()
			If Me.Attached Then
				ParentCollection.Modified = True
			Else
				Modified = True
			End If

			PropertyModified(Of Nullable(Of Date))("EndDate", oldvalue)
		End Set
	End Property

	Public ReadOnly Property EndDate_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("EndDate", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("EndDate", "End Date")

		End Get
	End Property

	''' <summary>
	''' This mirrors whether an end date is set. Unchecking clears the date and checking fills
	''' it in.
	''' </summary>
	Public Property EndDate_IsChecked As Boolean
		Get
			Return EndDate.HasValue
		End Get
		Set(value As Boolean)
			' The old state is captured before EndDate is changed, so PropertyModified
			' receives the prior state.
			Dim OldValue As Boolean = EndDate.HasValue

			If Not value Then
				EndDate = Nothing
			Else
				' Checking sets today's local date with no time part. Checking while a date is
				' already set replaces that date with today.
				EndDate = Now.Date
			End If


			RaisePropertyChanged("EndDate_IsChecked")
			' EndDate_Visible depends on EndDate in ViewItem mode, so its notice is raised
			' with the check box.
			RaisePropertyChanged("EndDate_Visible")

			PropertyModified(Of Boolean)("EndDate_IsChecked", OldValue)
		End Set
	End Property

	Public ReadOnly Property EndDate_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("EndDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode an open-ended link hides the end date.
							If Not EndDate.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	Public ReadOnly Property EndDate_ToolTip As String
		Get
			'Return text defined in code, or a default message to be used
			Dim temp As String = UserDefinedToolTip("EndDate")
			If temp = "" Then temp = "Enter EndDate"
			Return temp

		End Get
	End Property
	'** Date Field End


	Public ReadOnly Property FormWidth As Integer
		Get
			' A user-supplied size is used only when it is positive; zero or less keeps the
			' default. UserGetFormWidth is called a second time to get the value, so it must
			' return the same figure on both calls.
			If UserGetFormWidth() > 0 Then Return UserGetFormWidth()

			' The default form size is 800 wide by 380 high.
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			' The same rule applies as for FormWidth: only a positive user height replaces the
			' default.
			If UserGetFormHeight() > 0 Then Return UserGetFormHeight()

			Return 380
		End Get
	End Property


#End Region

#Region "NAVIGATION PROPERTIES"


#End Region

#Region "CONSTRUCTORS"

	''' <summary>
	''' When Attach is True, ParentCollection must not be Nothing, because the row is added to
	''' its vmList.
	''' </summary>
	Public Sub New(ParentCollection As PupilSchoolViewModelCollection, Attach As Boolean)
		MyBase.New()

		' ParentCollection and Attached are both set before ViewModelInitialisation and before
		' any field setter can run, because the setters use them to decide where the Modified
		' flag goes.
		Me.ParentCollection = ParentCollection
		Me.Attached = Attach

		' A detached row is not added to the list; its changes are flagged on the row itself.
		If Attach Then Me.ParentCollection.vmList.Add(Me)

		ViewModelInitialisation()


	End Sub

	''' <summary>
	''' Selects the first tab, sets the item type text and builds the menu toolbar.
	''' </summary>
	Private Sub ViewModelInitialisation()
		SelectedTabIndex = 0
		ItemTypeDsc = "PupilSchools"
		' The menu toolbar is not built in design mode.
		If Not Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
			DefineMenuToolBar()

		End If

	End Sub

	''' <summary>
	''' Populate Navigation Property data
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub LoadLinkedTables()

	End Sub
#End Region

#Region "LOOKUP PROPERTIES"

	'Initialise Lookup ViewModels for this Viewmodel
	Protected Overrides Sub InitLookupViewModel()
		' The lookup view model starts out with a new, empty LKPupilSchoolModel.
		Dim lkvm As New LKPupilSchoolViewModel
		lkvm.LKPupilSchoolModel = New LKPupilSchoolModel
		LKViewModel = lkvm
	End Sub

#Region "LOOKUP PROPERTY CODE: SchoolID_SchoolLK"

	Public Property SchoolID_SchoolLK() As LKSchoolViewModel
		Get

			'If property has a value then check if value has changed
			If SchoolID.HasValue Then
				' The load is started but not awaited. This getter returns whatever lookup is
				' cached at this moment, and the newly loaded one arrives later through the
				' SchoolID_SchoolLK and SchoolID_DisplayName change notices. The check only
				' runs while SchoolID has a value.
				If m_SchoolID_SchoolLK Is Nothing OrElse
					m_SchoolID_SchoolLK.ID <> CType(SchoolID, Guid) Then EnsureSchoolID_SchoolLKLoaded()
			End If

			Return m_SchoolID_SchoolLK

		End Get
		Set(value As LKSchoolViewModel)
			' Assigning Nothing clears the cached lookup and leaves SchoolID as it is.
			m_SchoolID_SchoolLK = value
			' Comparing a Nullable(Of Guid) that holds no value yields Nothing, which the If
			' treats as False. Without the HasValue test, choosing a school while SchoolID is
			' empty would never copy the lookup's ID into SchoolID.
			If Not m_SchoolID_SchoolLK Is Nothing AndAlso
				(SchoolID <> m_SchoolID_SchoolLK.ID OrElse Not SchoolID.HasValue) Then

				' This goes through the SchoolID setter, which also raises SchoolID's change
				' notice and sets the Modified flags.
				SchoolID = m_SchoolID_SchoolLK.ID
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

	Private m_SchoolID_SchoolLK As LKSchoolViewModel

	Public ReadOnly Property SchoolID_DisplayName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DisplayName)"
			' Nothing while no school lookup is cached.
			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.DisplayName
		End Get
	End Property


	'** Property ContactName
	<VSEditor("tblContact", "ContactName", MaxLength:=100)>
	Public ReadOnly Property SchoolID_ContactName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(ContactName Value)"

			' Like every SchoolID_ copy below, this returns Nothing while no school lookup is
			' cached.
			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.ContactName

		End Get
	End Property

	Public ReadOnly Property SchoolID_ContactName_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_ContactName", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' The text-string key drops the SchoolID_ prefix. A text string defined for
			' "ContactName" therefore relabels every field that uses that key, while the
			' UserGetLabelDsc key keeps the prefix and targets only this field.
			Return EnsembleViewModel.GetTextString("ContactName", "Contact Name")

		End Get
	End Property

	Public ReadOnly Property SchoolID_ContactName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_ContactName")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode a missing or empty contact name hides the
							' field.
							If SchoolID_ContactName = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property DFENumber
	<VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
	Public ReadOnly Property SchoolID_DFENumber As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DFENumber Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.DFENumber

		End Get
	End Property

	Public ReadOnly Property SchoolID_DFENumber_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_DFENumber", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("DFENumber", "DFENumber")

		End Get
	End Property

	Public ReadOnly Property SchoolID_DFENumber_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_DFENumber")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when there is no school
							' lookup or no DFE number.
							If SchoolID_DFENumber = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property FinancialCode
	<VSEditor("tblSchool", "FinancialCode", MaxLength:=50)>
	Public ReadOnly Property SchoolID_FinancialCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(FinancialCode Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.FinancialCode

		End Get
	End Property

	Public ReadOnly Property SchoolID_FinancialCode_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_FinancialCode", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")

		End Get
	End Property

	Public ReadOnly Property SchoolID_FinancialCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_FinancialCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_FinancialCode = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property BillingMethod
	<VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
	Public ReadOnly Property SchoolID_BillingMethod As String
		Get
			If Bootstrapper.isDesignMode Then Return "E"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.BillingMethod

		End Get
	End Property

	Public ReadOnly Property SchoolID_BillingMethod_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("SchoolID_BillingMethod", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' No lookup, or no billing code, shows as an empty string.
				If SchoolID_BillingMethod Is Nothing Then
					fmtstr = ""
				Else
					Select Case SchoolID_BillingMethod
						Case "E" : fmtstr = "Invoiced"
						Case "I" : fmtstr = "Internal"
						Case Else : fmtstr = ""
					End Select
				End If
			End If
			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property SchoolID_BillingMethod_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_BillingMethod", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("BillingMethod", "Billing Method")

		End Get
	End Property
	Public ReadOnly Property SchoolID_BillingMethod_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' Hidden in ViewItem mode when the code is empty; an unknown code
							' is still shown, as a blank formatted value.
							If SchoolID_BillingMethod = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property

	'** Property Area
	<VSEditor("tblSchool", "Area")>
	Public ReadOnly Property SchoolID_Area As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			' Nothing when there is no lookup or the school has no area.
			Return SchoolID_SchoolLK.Area

		End Get
	End Property

	Public ReadOnly Property SchoolID_Area_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_Area", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Area", "Area")

		End Get
	End Property

	Public ReadOnly Property SchoolID_Area_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_Area")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when the Nullable holds no
							' value.
							If Not SchoolID_Area.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SchoolType
	<VSEditor("tblSchool", "SchoolType")>
	Public ReadOnly Property SchoolID_SchoolType As Guid
		Get
			If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")

			' Nothing on a non-nullable Guid gives an empty Guid, the same value as a real
			' empty school type.
			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.SchoolType

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolType_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_SchoolType", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("SchoolType", "School Type")

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_SchoolType")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' The empty Guid is not tested here, so in ViewItem mode this
							' field shows even without a lookup.
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property LocalAuthority
	<VSEditor("tblSchool", "LocalAuthority")>
	Public ReadOnly Property SchoolID_LocalAuthority As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.LocalAuthority

		End Get
	End Property

	Public ReadOnly Property SchoolID_LocalAuthority_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_LocalAuthority", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("LocalAuthority", "Local Authority")

		End Get
	End Property

	Public ReadOnly Property SchoolID_LocalAuthority_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when no local authority is
							' set.
							If Not SchoolID_LocalAuthority.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Ward
	<VSEditor("tblSchool", "Ward")>
	Public ReadOnly Property SchoolID_Ward As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.Ward

		End Get
	End Property

	Public ReadOnly Property SchoolID_Ward_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_Ward", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Ward", "Ward")

		End Get
	End Property

	Public ReadOnly Property SchoolID_Ward_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_Ward")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when no ward is set.
							If Not SchoolID_Ward.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SchoolCategory
	<VSEditor("tblSchool", "SchoolCategory")>
	Public ReadOnly Property SchoolID_SchoolCategory As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.SchoolCategory

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolCategory_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_SchoolCategory", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("SchoolCategory", "School Category")

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when no school category is
							' set.
							If Not SchoolID_SchoolCategory.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property ConstitutionDate
	<VSEditor("tblSchool", "ConstitutionDate")>
	Public ReadOnly Property SchoolID_ConstitutionDate As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Date)("01-Jan-2000")

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.ConstitutionDate

		End Get
	End Property

	Public ReadOnly Property SchoolID_ConstitutionDate_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("SchoolID_ConstitutionDate", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' The result stays empty when there is no lookup or no constitution date.
				If SchoolID_ConstitutionDate.HasValue Then fmtstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SchoolID_ConstitutionDate)
			End If

			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property SchoolID_ConstitutionDate_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_ConstitutionDate", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("ConstitutionDate", "Constitution Date")

		End Get
	End Property

	Public ReadOnly Property SchoolID_ConstitutionDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_ConstitutionDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when there is no
							' constitution date.
							If Not SchoolID_ConstitutionDate.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Archive
	<VSEditor("tblSchool", "Archive")>
	Public ReadOnly Property SchoolID_Archive As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False here, so a missing lookup reads the same as a school
			' that is not archived.
			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.Archive

		End Get
	End Property

	Public ReadOnly Property SchoolID_Archive_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_Archive", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Archive", "Archive")

		End Get
	End Property

	Public ReadOnly Property SchoolID_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_Archive")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' A Boolean has no empty state, so this field always shows under
							' Inherit.
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property AddressLine1
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property SchoolID_AddressLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.AddressLine1

		End Get
	End Property

	Public ReadOnly Property SchoolID_AddressLine1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_AddressLine1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")

		End Get
	End Property

	Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' Nothing and "" both count as empty for this test.
							If SchoolID_AddressLine1 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property AddressLine2
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property SchoolID_AddressLine2 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.AddressLine2

		End Get
	End Property

	Public ReadOnly Property SchoolID_AddressLine2_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_AddressLine2", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")

		End Get
	End Property

	Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_AddressLine2 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Town
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property SchoolID_Town As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Town Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.Town

		End Get
	End Property

	Public ReadOnly Property SchoolID_Town_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_Town", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Town", "Town")

		End Get
	End Property

	Public ReadOnly Property SchoolID_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_Town")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_Town = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property County
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property SchoolID_County As String
		Get
			If Bootstrapper.isDesignMode Then Return "(County Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.County

		End Get
	End Property

	Public ReadOnly Property SchoolID_County_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_County", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("County", "County")

		End Get
	End Property

	Public ReadOnly Property SchoolID_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_County")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_County = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property PostCode
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property SchoolID_PostCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.PostCode

		End Get
	End Property

	Public ReadOnly Property SchoolID_PostCode_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_PostCode", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("PostCode", "Post Code")

		End Get
	End Property

	Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_PostCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_PostCode = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Email
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property SchoolID_Email As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Email Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.Email

		End Get
	End Property

	Public ReadOnly Property SchoolID_Email_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_Email", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Email", "Email")

		End Get
	End Property

	Public ReadOnly Property SchoolID_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_Email")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_Email = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property LandLine1
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property SchoolID_LandLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.LandLine1

		End Get
	End Property

	Public ReadOnly Property SchoolID_LandLine1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_LandLine1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")

		End Get
	End Property

	Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_LandLine1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_LandLine1 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property WebSiteURL
	<VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
	Public ReadOnly Property SchoolID_WebSiteURL As String
		Get
			If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.WebSiteURL

		End Get
	End Property

	Public ReadOnly Property SchoolID_WebSiteURL_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_WebSiteURL", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")

		End Get
	End Property

	Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when the web address is
							' missing or empty.
							If SchoolID_WebSiteURL = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SchoolTypeDsc
	<VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
	Public ReadOnly Property SchoolID_SchoolTypeDsc As String
		Get
			If Bootstrapper.isDesignMode Then Return "(SchoolTypeDsc Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.SchoolTypeDsc

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_SchoolTypeDsc", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' The default label text is the same as SchoolID_SchoolType's, though the key
			' differs.
			Return EnsembleViewModel.GetTextString("SchoolTypeDsc", "School Type")

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_SchoolTypeDsc = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SchoolCategoryDsc
	<VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
	Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
		Get
			If Bootstrapper.isDesignMode Then Return "(SchoolCategoryDsc Value)"

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.SchoolCategoryDsc

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' The default label text is the same as SchoolID_SchoolCategory's, though the key
			' differs.
			Return EnsembleViewModel.GetTextString("SchoolCategoryDsc", "School Category")

		End Get
	End Property

	Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If SchoolID_SchoolCategoryDsc = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property ZendevioContactID
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property SchoolID_ZendevioContactID As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If SchoolID_SchoolLK Is Nothing Then Return Nothing
			Return SchoolID_SchoolLK.ZendevioContactID

		End Get
	End Property

	Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("SchoolID_ZendevioContactID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")

		End Get
	End Property

	Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when the Nullable holds no
							' value.
							If Not SchoolID_ZendevioContactID.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property

#End Region

#Region "LOOKUP PROPERTY CODE: PupilID_PupilLK"

	Public Property PupilID_PupilLK() As LKPupilViewModel
		Get

			'If property has a value then check if value has changed
			If PupilID <> Nothing Then
				If m_PupilID_PupilLK Is Nothing OrElse
					m_PupilID_PupilLK.ID <> PupilID Then
					' As with the school lookup, this load is not awaited. The getter returns
					' the cached pupil lookup, and the new one is announced later by change
					' notices.
					EnsurePupilID_PupilLKLoaded()
				End If
			End If

			Return m_PupilID_PupilLK
		End Get
		Set(value As LKPupilViewModel)
			m_PupilID_PupilLK = value
			' PupilID is never null, so a direct comparison is enough here, unlike the school
			' lookup setter.
			If Not m_PupilID_PupilLK Is Nothing AndAlso
				PupilID <> m_PupilID_PupilLK.ID Then

				' This goes through the PupilID setter, which raises the notice and sets the
				' Modified flags.
				PupilID = m_PupilID_PupilLK.ID
				If Me.Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

	Private m_PupilID_PupilLK As LKPupilViewModel

	Public ReadOnly Property PupilID_DisplayName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DisplayName)"
			' Nothing while no pupil lookup is cached.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.DisplayName
		End Get
	End Property


	'** Property PupilNo
	<VSEditor("tblPupil", "PupilNo")>
	Public ReadOnly Property PupilID_PupilNo As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			' Integer Nothing is 0, which PupilID_PupilNo_Visible treats as having no number.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.PupilNo

		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_PupilNo", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("PupilNo", "Pupil No")

		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PupilNo")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' A pupil number of 0 hides the field in ViewItem mode, the same
							' as when no lookup is cached.
							If PupilID_PupilNo = 0 Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property LastName
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property PupilID_LastName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LastName Value)"

			' Like every PupilID_ copy below, this returns Nothing while no pupil lookup is
			' cached.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.LastName

		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_LastName", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("LastName", "Last Name")

		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LastName")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_LastName = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property DietaryNeeds
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DietaryNeeds As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DietaryNeeds Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.DietaryNeeds

		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_DietaryNeeds", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")

		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_DietaryNeeds = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property MedicalNotes
	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalNotes As String
		Get
			If Bootstrapper.isDesignMode Then Return "(MedicalNotes Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.MedicalNotes

		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_MedicalNotes", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")

		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_MedicalNotes = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property MedicalInformationXML
	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalInformationXML As String
		Get
			If Bootstrapper.isDesignMode Then Return "(MedicalInformationXML Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.MedicalInformationXML

		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("PupilID_MedicalInformationXML", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' Unless an override supplies the text, the raw XML is passed to
				' CoreFunctions.FormatXMLContent.
				fmtstr = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
			End If

			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_MedicalInformationXML", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")

		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' The test runs on the raw XML, not on the formatted text.
							If PupilID_MedicalInformationXML = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property UPID
	<VSEditor("tblPupil", "UPID", MaxLength:=50)>
	Public ReadOnly Property PupilID_UPID As String
		Get
			If Bootstrapper.isDesignMode Then Return "(UPID Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.UPID

		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_UPID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("UPID", "UPID")

		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_UPID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_UPID = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property FreeSchoolMeals
	<VSEditor("tblPupil", "FreeSchoolMeals")>
	Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as no free school meals.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.FreeSchoolMeals

		End Get
	End Property

	Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_FreeSchoolMeals", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")

		End Get
	End Property

	Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' A Boolean has no empty state, so this field always shows under
							' Inherit.
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SEN
	<VSEditor("tblPupil", "SEN", MaxLength:=4)>
	Public ReadOnly Property PupilID_SEN As String
		Get
			If Bootstrapper.isDesignMode Then Return "(SEN Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.SEN

		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_SEN", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("SEN", "SEN")

		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_SEN")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_SEN = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property LookedAfterChild
	<VSEditor("tblPupil", "LookedAfterChild")>
	Public ReadOnly Property PupilID_LookedAfterChild As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as False.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.LookedAfterChild

		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_LookedAfterChild", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")

		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Adult
	<VSEditor("tblPupil", "Adult")>
	Public ReadOnly Property PupilID_Adult As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as False.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Adult

		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Adult", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Adult", "Adult")

		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Adult")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property DisabilityNote
	<VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DisabilityNote As String
		Get
			If Bootstrapper.isDesignMode Then Return "(DisabilityNote Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.DisabilityNote

		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_DisabilityNote", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")

		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_DisabilityNote = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability1
	<VSEditor("tblPupil", "Disability1")>
	Public ReadOnly Property PupilID_Disability1 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability1

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability1", "Disability 1")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' Each DisabilityN field is hidden in ViewItem mode when its
							' Nullable holds no value.
							If Not PupilID_Disability1.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability2
	<VSEditor("tblPupil", "Disability2")>
	Public ReadOnly Property PupilID_Disability2 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability2

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability2", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability2", "Disability 2")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability2")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability2.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability3
	<VSEditor("tblPupil", "Disability3")>
	Public ReadOnly Property PupilID_Disability3 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability3

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability3", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability3", "Disability 3")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability3")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability3.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability4
	<VSEditor("tblPupil", "Disability4")>
	Public ReadOnly Property PupilID_Disability4 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability4

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability4", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability4", "Disability 4")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability4")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability4.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability5
	<VSEditor("tblPupil", "Disability5")>
	Public ReadOnly Property PupilID_Disability5 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability5

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability5", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability5", "Disability 5")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability5")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability5.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability6
	<VSEditor("tblPupil", "Disability6")>
	Public ReadOnly Property PupilID_Disability6 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability6

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability6", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability6", "Disability 6")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability6")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability6.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability7
	<VSEditor("tblPupil", "Disability7")>
	Public ReadOnly Property PupilID_Disability7 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability7

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability7", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability7", "Disability 7")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability7")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability7.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Disability8
	<VSEditor("tblPupil", "Disability8")>
	Public ReadOnly Property PupilID_Disability8 As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Disability8

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Disability8", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Disability8", "Disability 8")

		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Disability8")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Disability8.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property SchoolYearOffset
	<VSEditor("tblPupil", "SchoolYearOffset")>
	Public ReadOnly Property PupilID_SchoolYearOffset As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			If PupilID_PupilLK Is Nothing Then Return Nothing
			' Integer Nothing is 0, so a missing lookup reads as an offset of 0.
			Return PupilID_PupilLK.SchoolYearOffset

		End Get
	End Property

	Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_SchoolYearOffset", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")

		End Get
	End Property

	Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' An offset of 0 hides the field in ViewItem mode, whether it is a
							' real value or comes from a missing lookup.
							If PupilID_SchoolYearOffset = 0 Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property BeenInCare
	<VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
	Public ReadOnly Property PupilID_BeenInCare As String
		Get
			If Bootstrapper.isDesignMode Then Return "N"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.BeenInCare

		End Get
	End Property

	Public ReadOnly Property PupilID_BeenInCare_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("PupilID_BeenInCare", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' No lookup, or no code, shows as an empty string.
				If PupilID_BeenInCare Is Nothing Then
					fmtstr = ""
				Else
					' Only the codes N, P and Y have display words; any other code shows
					' blank.
					Select Case PupilID_BeenInCare
						Case "N" : fmtstr = "No"
						Case "P" : fmtstr = "Prefer no to say"
						Case "Y" : fmtstr = "Yes"
						Case Else : fmtstr = ""
					End Select
				End If
			End If
			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property PupilID_BeenInCare_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_BeenInCare", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")

		End Get
	End Property
	Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_BeenInCare")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_BeenInCare = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property TimeInCare
	<VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
	Public ReadOnly Property PupilID_TimeInCare As String
		Get
			If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.TimeInCare

		End Get
	End Property

	Public ReadOnly Property PupilID_TimeInCare_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_TimeInCare", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")

		End Get
	End Property

	Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_TimeInCare")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_TimeInCare = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property YoungCarer
	<VSEditor("tblPupil", "YoungCarer")>
	Public ReadOnly Property PupilID_YoungCarer As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as False.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.YoungCarer

		End Get
	End Property

	Public ReadOnly Property PupilID_YoungCarer_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_YoungCarer", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")

		End Get
	End Property

	Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_YoungCarer")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact1ID
	<VSEditor("tblPupil", "Contact1ID")>
	Public ReadOnly Property PupilID_Contact1ID As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Contact1ID

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact1ID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact1ID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when no first contact is
							' set.
							If Not PupilID_Contact1ID.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact2ID
	<VSEditor("tblPupil", "Contact2ID")>
	Public ReadOnly Property PupilID_Contact2ID As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Contact2ID

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact2ID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact2ID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Contact2ID.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact1RelationshipType
	<VSEditor("tblPupil", "Contact1RelationshipType")>
	Public ReadOnly Property PupilID_Contact1RelationshipType As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Contact1RelationshipType

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact1RelationshipType", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Contact1RelationshipType.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact2RelationshipType
	<VSEditor("tblPupil", "Contact2RelationshipType")>
	Public ReadOnly Property PupilID_Contact2RelationshipType As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Contact2RelationshipType

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact2RelationshipType", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_Contact2RelationshipType.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property EducationEstablishment
	<VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
	Public ReadOnly Property PupilID_EducationEstablishment As String
		Get
			If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.EducationEstablishment

		End Get
	End Property

	Public ReadOnly Property PupilID_EducationEstablishment_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_EducationEstablishment", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' This uses the same text-string key as this row's own EducationEstablishment
			' label, so one text string relabels both fields.
			Return EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")

		End Get
	End Property

	Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_EducationEstablishment = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property ContactShareInfoQuestionDate
	<VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Date)("01-Jan-2000")

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.ContactShareInfoQuestionDate

		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' The result stays empty when there is no lookup or no date. The pattern is
				' the same short day-month-year pattern as the row's own dates.
				If PupilID_ContactShareInfoQuestionDate.HasValue Then fmtstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
			End If

			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")

		End Get
	End Property

	Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_ContactShareInfoQuestionDate.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact1ShareInfoAllowed
	<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			If PupilID_PupilLK Is Nothing Then Return Nothing
			' Nothing converts to False, so a missing lookup reads as sharing not allowed.
			Return PupilID_PupilLK.Contact1ShareInfoAllowed

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Contact2ShareInfoAllowed
	<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			If PupilID_PupilLK Is Nothing Then Return Nothing
			' Nothing converts to False, so a missing lookup reads as sharing not allowed.
			Return PupilID_PupilLK.Contact2ShareInfoAllowed

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")

		End Get
	End Property

	Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property NationalityCode
	<VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_NationalityCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.NationalityCode

		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_NationalityCode", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")

		End Get
	End Property

	Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_NationalityCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_NationalityCode = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property EthnicGroup
	<VSEditor("tblPupil", "EthnicGroup")>
	Public ReadOnly Property PupilID_EthnicGroup As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.EthnicGroup

		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_EthnicGroup", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")

		End Get
	End Property

	Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_EthnicGroup.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property DOB
	<VSEditor("tblPupil", "DOB")>
	Public ReadOnly Property PupilID_DOB As Nullable(Of Date)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Date)("01-Jan-2000")

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.DOB

		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("PupilID_DOB", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' The result stays empty when there is no lookup or no date of birth.
				If PupilID_DOB.HasValue Then fmtstr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
			End If

			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_DOB", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("DOB", "DOB")

		End Get
	End Property

	Public ReadOnly Property PupilID_DOB_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_DOB")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_DOB.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Gender
	<VSEditor("tblPupil", "Gender", MaxLength:=1)>
	Public ReadOnly Property PupilID_Gender As String
		Get
			If Bootstrapper.isDesignMode Then Return "F"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Gender

		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Formatted As String
		Get
			Dim fmtstr As String = ""

			If UserGetFormattedValue("PupilID_Gender", fmtstr) Then
				'UserGetFormattedValue returns TRUE if the formated value of the property is defined by the user
				' in code. Code allows the default formating of a property to be override to display some
				'  alternative format. If this has been defined then default processing is not carried out

			Else

				' No lookup, or no code, shows as an empty string.
				If PupilID_Gender Is Nothing Then
					fmtstr = ""
				Else
					' Only the codes F, M, R and T have display words; any other code shows
					' blank.
					Select Case PupilID_Gender
						Case "F" : fmtstr = "Female"
						Case "M" : fmtstr = "Male"
						Case "R" : fmtstr = "Rather no say"
						Case "T" : fmtstr = "Trans Gender"
						Case Else : fmtstr = ""
					End Select
				End If
			End If
			Return fmtstr
		End Get
	End Property

	Public ReadOnly Property PupilID_Gender_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Gender", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Gender", "Gender")

		End Get
	End Property
	Public ReadOnly Property PupilID_Gender_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Gender")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							' In ViewItem mode the field is hidden when the code is empty, but
							' an unknown code still shows, as a blank formatted value.
							If PupilID_Gender = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property FirstName
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property PupilID_FirstName As String
		Get
			If Bootstrapper.isDesignMode Then Return "(FirstName Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.FirstName

		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_FirstName", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("FirstName", "First Name")

		End Get
	End Property

	Public ReadOnly Property PupilID_FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_FirstName")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_FirstName = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property AddressLine1
	<VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.AddressLine1

		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_AddressLine1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")

		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_AddressLine1 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property AddressLine2
	<VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
	Public ReadOnly Property PupilID_AddressLine2 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.AddressLine2

		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_AddressLine2", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")

		End Get
	End Property

	Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_AddressLine2")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_AddressLine2 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Town
	<VSEditor("tblContact", "Town", MaxLength:=50)>
	Public ReadOnly Property PupilID_Town As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Town Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Town

		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Town", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Town", "Town")

		End Get
	End Property

	Public ReadOnly Property PupilID_Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Town")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_Town = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property County
	<VSEditor("tblContact", "County", MaxLength:=50)>
	Public ReadOnly Property PupilID_County As String
		Get
			If Bootstrapper.isDesignMode Then Return "(County Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.County

		End Get
	End Property

	Public ReadOnly Property PupilID_County_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_County", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("County", "County")

		End Get
	End Property

	Public ReadOnly Property PupilID_County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_County")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_County = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property PostCode
	<VSEditor("tblContact", "PostCode", MaxLength:=10)>
	Public ReadOnly Property PupilID_PostCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.PostCode

		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_PostCode", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("PostCode", "Post Code")

		End Get
	End Property

	Public ReadOnly Property PupilID_PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_PostCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_PostCode = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property CountryCode
	<VSEditor("tblContact", "CountryCode", MaxLength:=3)>
	Public ReadOnly Property PupilID_CountryCode As String
		Get
			If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.CountryCode

		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_CountryCode", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("CountryCode", "Country Code")

		End Get
	End Property

	Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_CountryCode")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_CountryCode = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Email
	<VSEditor("tblContact", "Email", MaxLength:=100)>
	Public ReadOnly Property PupilID_Email As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Email Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Email

		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Email", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' The "Email" key is shared with the school's Email label.
			Return EnsembleViewModel.GetTextString("Email", "Email")

		End Get
	End Property

	Public ReadOnly Property PupilID_Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Email")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_Email = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Mobile1
	<VSEditor("tblContact", "Mobile1", MaxLength:=20)>
	Public ReadOnly Property PupilID_Mobile1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Mobile1

		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Mobile1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")

		End Get
	End Property

	Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Mobile1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_Mobile1 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property LandLine1
	<VSEditor("tblContact", "LandLine1", MaxLength:=20)>
	Public ReadOnly Property PupilID_LandLine1 As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.LandLine1

		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_LandLine1", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")

		End Get
	End Property

	Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_LandLine1")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If PupilID_LandLine1 = "" Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property ZendevioContactID
	<VSEditor("tblContact", "ZendevioContactID")>
	Public ReadOnly Property PupilID_ZendevioContactID As Nullable(Of Guid)
		Get
			If Bootstrapper.isDesignMode Then Return New Nullable(Of Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))

			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.ZendevioContactID

		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_ZendevioContactID", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")

		End Get
	End Property

	Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							If Not PupilID_ZendevioContactID.HasValue Then Return False
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property BlockAllCommunication
	<VSEditor("tblContact", "BlockAllCommunication")>
	Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as communication not
			' blocked.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.BlockAllCommunication

		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_BlockAllCommunication", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")

		End Get
	End Property

	Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property
	'** Property Archive
	<VSEditor("tblPupil", "Archive")>
	Public ReadOnly Property PupilID_Archive As Boolean
		Get
			If Bootstrapper.isDesignMode Then Return False

			' Nothing converts to False, so a missing lookup reads as not archived.
			If PupilID_PupilLK Is Nothing Then Return Nothing
			Return PupilID_PupilLK.Archive

		End Get
	End Property

	Public ReadOnly Property PupilID_Archive_Label As String
		Get
			Dim dscstr As String = ""
			If UserGetLabelDsc("PupilID_Archive", dscstr) Then
				'UserGetLabelDsc returns TRUE if the Label has been defined in Code. Code allows override of the default display Name
				' to display an alternative name. If this has been defined then default processing is not carried out
				Return dscstr
			End If

			' The "Archive" key is shared with the school's Archive label, so one text string
			' relabels both.
			Return EnsembleViewModel.GetTextString("Archive", "Archive")

		End Get
	End Property

	Public ReadOnly Property PupilID_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID_Archive")

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Hide
					Return False

				Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
					'UserCodeCheckVisibility returns Inherit if the visibility is not explicitly defined
					' in code
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.ViewItem
							Return True
					End Select
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.Enable_Show
					Return True
			End Select

			Return False
		End Get
	End Property

#End Region

#End Region

#Region "DESIGNMODE PROPERTIES"

	''' <summary>
	''' Builds a sample row for designers: an attached row in a new, empty collection with an
	''' empty model, and no data fetched.
	''' </summary>
	Public Shared ReadOnly Property PupilSchoolViewModel_DesignMode As PupilSchoolViewModel
		Get
			Dim vm As New PupilSchoolViewModel(New PupilSchoolViewModelCollection, True)
			Dim mdl As New PupilSchoolModel
			' The model is set through ItemModelBase so that the field getters have a model to
			' read from.
			vm.ItemModelBase = mdl

			Return vm
		End Get
	End Property

#End Region

#Region "ADDITIONAL BOUND PROPERTIES"


	''' <summary>
	''' A linked school takes precedence over the free-text establishment. If SchoolID is set
	''' but no school lookup is cached yet, this is Nothing until LookupPopulated raises
	''' EducationPlace again.
	''' </summary>
	Public ReadOnly Property EducationPlace As String
		Get
			If SchoolID.HasValue Then
				Return SchoolID_DisplayName
			Else
				Return Me.EducationEstablishment
			End If
		End Get
	End Property

#End Region

#Region "CONVERTERS"

#End Region

#Region "PROCEDURES"

	''' <summary>
	''' Lookup Name Populated
	''' </summary>
	''' <param name="LookupName"></param>
	''' <remarks></remarks>
	Protected Overrides Sub LookupPopulated(LookupName As String)
		' Only the school lookup feeds a derived property, so EducationPlace is re-raised when
		' that lookup arrives. A pupil lookup triggers nothing here.
		Select Case LookupName
			Case "SchoolID_SchoolLK"
				RaisePropertyChanged("EducationPlace")

		End Select
	End Sub

	''' <summary>
	''' Read the table data item from the Server
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		' The ID is stored first, because the parameterless overload reads it.
		Me.ID = ID

		Return Await GetItem(IncludeDependantsMask)

	End Function

	''' <summary>
	''' Get Item using defined ID by invoking the DataProxy module to access the database
	''' </summary>
	''' <returns></returns>
	''' <param name="IncludeDependantsMask ">Indicates which nested dependent objects should be loaded together with the item data</param>
	''' <remarks></remarks>
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = Nothing) As Threading.Tasks.Task(Of ServerReplyContext)
		' The mask is stored on the view model before the early return, so it is kept even
		' when no fetch happens.
		Me.IncludeDependantsMask = IncludeDependantsMask

		'Proceed with the GET

		' Only process if the ViewModel is not already populated with the correct ID
		If Not Me.UpdateRequired Then Return New ServerReplyContext

		'** Load LOOKUP Data from Server
		If Me.ParentCollection Is Nothing Then
			' A stand-alone row loads its lookups here, once only; a row inside a collection
			' skips this step.
			If Not LookupsLoaded Then
				LookupsLoaded = Await LoadLookups()
			End If
		End If

		' BeforeGetItem runs before the fetch, and AfterGetItem runs only when the fetch
		' returns a model.
		Call BeforeGetItem()

		'Create DataProxy instance and invoke its GET procedure
		Dim proxy As New PupilSchoolProxy
		' Fetches by the stored ID.
		Dim ewm As ServerModelReplyContext(Of PupilSchoolModel) = Await proxy.GetPupilSchoolAsync(Me.ID, False)

		If ewm.Success Then


			' A successful reply with no model means the row does not exist. It is turned into
			' a failure that carries the ID in its message.
			If ewm.Model Is Nothing Then
				' The result information is emptied so the not-found error is the only thing
				' reported.
				ewm.ResultInformation = ""
				ewm.Success = False
				ewm.ErrorContext = New ErrorContext($"PupilSchool with ID {Me.ID} not found", "", "")
				Return ewm.ToServerReplyContext
			End If

			'Success. Store the Model in the Collection
			Me.ItemModel = ewm.Model
			'Populate all Navigable Properties
			Me.LoadLinkedTables()

			' AfterGetItem runs once the new model and linked tables are in place.
			Call AfterGetItem()


			'Local Property Change Notification
			Me.RaisePropertyChanged("")
			' Modified is cleared last, after AfterGetItem, so field writes made by that hook
			' do not leave a freshly loaded row flagged. Only this row's own flag is reset;
			' ParentCollection.Modified is not touched.
			Modified = False

		End If

		' On failure ItemModel and the Modified flag keep their previous state.
		Return ewm.ToServerReplyContext


	End Function


	''' <summary>
	''' Save the item to the Server
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' Each step below runs only if every step before it succeeded, and the first failing
		' reply is returned unchanged.
		Dim ewm As ServerReplyContext = OKToSave()
		' The before-update hook runs only if OKToSave passed, and its reply replaces the
		' earlier one.
		If ewm.Success Then ewm = Await BeforeUpdateUserCode()

		' proxy stays Nothing when the update is skipped. UpdateLKData is only reached after a
		' successful update, and by then proxy has been created.
		Dim proxy As PupilSchoolProxy = Nothing
		If ewm.Success Then
			'Create DataProxy instance and invoke its UPDATE procedure
			proxy = New PupilSchoolProxy
			' The whole ItemModel is sent, not just the changed fields.
			ewm = Await proxy.UpdatePupilSchoolAsync(Me.ItemModel, False)

		End If

		If ewm.Success Then
			' The after-update hook runs only when the server update succeeded.
			ewm = Await AfterUpdateUserCode()
		End If

		If ewm.Success Then
			' Modified is cleared only after the after-update hook succeeds. A failure at any
			' step leaves the row flagged.
			Modified = False

			' Update any LK Data for this Business Object
			Await UpdateLKData(proxy)
		End If

		' The reply covers the checks, the update and the after-update hook. The outcome of
		' the sync call in UpdateLKData is not included in it.
		Return ewm

	End Function


	''' <summary>
	''' Update changes made to this ViewModel's LK Data in the Database
	''' </summary>
	''' <param name="PupilSchoolProxy">Proxy used to update the Server's Database</param>
	''' <remarks></remarks>
	Public Async Function UpdateLKData(PupilSchoolProxy As PupilSchoolProxy) As Task

		' This relies on the model's added/modified and deleted flags as they stand after the
		' update call. A row that carries neither flag sends nothing to the sync store.
		If Me.ItemModel.WasAddedOrModified Then
			' The sync copy carries the six link fields, read through this view model's
			' properties, so each value comes from ItemModel.
			Dim lk As New Models.syncPupilSchoolModel
			lk.PupilSchool = Me.PupilSchool
			lk.SchoolID = Me.SchoolID
			lk.PupilID = Me.PupilID
			lk.EducationEstablishment = Me.EducationEstablishment
			lk.StartDate = Me.StartDate
			lk.EndDate = Me.EndDate

			Await PupilSchoolProxy.UpdatePupilSchoolToSyncAsync(True, lk, False)

		ElseIf Me.ItemModel.WasDeleted Then
			' A delete is sent by the PupilSchool key alone.
			Await PupilSchoolProxy.DeletePupilSchoolToSyncAsync(True, Me.PupilSchool, False)

		End If


	End Function

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		' This row has no lookups of its own to fetch; the flag is set and True is returned at
		' once.
		Me.LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function

	''' <summary>
	''' Ensure the SchoolID_SchoolLK Lookup is Loaded
	''' </summary>
	''' <remarks></remarks>
	Public Async Function EnsureSchoolID_SchoolLKLoaded() As Task
		' Callers must make sure SchoolID has a value, because SchoolID.Value below throws on
		' an empty SchoolID. If a lookup is cached and SchoolID is empty, the comparison
		' yields Nothing, which is read as False, so nothing is fetched.
		If m_SchoolID_SchoolLK Is Nothing OrElse
				m_SchoolID_SchoolLK.ID <> SchoolID Then

			'Create DataProxy instance and invoke its GET procedure to get the LK data from the Database
			Dim proxy As New SchoolProxy

			' The lookup is fetched by SchoolID's value.
			Dim ewm = Await proxy.SchoolLookupItemAsync(SchoolID.Value, False)
			If Not ewm.Success Then
				' On failure the error is shown and the cached lookup is left in place;
				' nothing is thrown to the caller.
				Call DisplayErrorMessage("Lookup School", ewm.ErrorContext, Nothing)
			Else
				' Store the Model in the LK.ViewModel
				m_SchoolID_SchoolLK = New LKSchoolViewModel With {.LKSchoolModel = ewm.Model}
				' Both notices are needed: bindings to the lookup object and to the display
				' name read different properties.
				RaisePropertyChanged("SchoolID_SchoolLK")
				RaisePropertyChanged("SchoolID_DisplayName")

				' This lets derived properties such as EducationPlace refresh.
				LookupPopulated("SchoolID_SchoolLK")
			End If
		End If
	End Function

	''' <summary>
	''' Ensure the PupilID_PupilLK Lookup is Loaded
	''' </summary>
	''' <remarks></remarks>
	Public Async Function EnsurePupilID_PupilLKLoaded() As Task
		' The fetch is skipped when the cached lookup already matches PupilID.
		If Not m_PupilID_PupilLK Is Nothing AndAlso
					m_PupilID_PupilLK.ID = PupilID Then Exit Function

		'Create DataProxy instance and invoke its GET procedure to get the LK data from the Database
		Dim proxy As New PupilProxy

		' PupilID is passed even when it is the empty Guid; only the PupilID_PupilLK getter
		' screens that case out.
		Dim ewm = Await proxy.PupilLookupItemAsync(PupilID, False)
		If Not ewm.Success Then
			' On failure the error is shown and the cached pupil lookup is left in place.
			Call DisplayErrorMessage("Lookup Pupil", ewm.ErrorContext, Nothing)
		Else
			' Store the Model in the LK.ViewModel
			m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = ewm.Model}
			RaisePropertyChanged("PupilID_PupilLK")
			RaisePropertyChanged("PupilID_DisplayName")

			' No derived property depends on the pupil lookup, so LookupPopulated takes no
			' action for it.
			LookupPopulated("PupilID_PupilLK")
		End If
	End Function
#End Region


End Class
