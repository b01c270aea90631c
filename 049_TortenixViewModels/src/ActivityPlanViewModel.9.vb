' Exposes the pupil linked to an activity plan record as a lazily loaded lookup, and shows that
' pupil's details as read-only properties for display. Reading PupilID_PupilLK starts a background
' load through PupilProxy whenever the cached lookup does not match PupilID. Every pupil field
' reads through that property, so it shows Nothing, 0 or False until the load stores its result.
' Assigning the lookup writes PupilID and raises the modified flag on the record or on its parent
' collection. Most fields also have a label, taken from user code before shared text, and a
' Visible rule that checks user code first and then the view mode and the field's value. In design
' mode each raw field getter returns a fixed placeholder and never touches the lookup.
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Partial Public Class ActivityPlanViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Properties"

	''' <summary>
	''' Lookup for the record's pupil. Reading it loads the pupil on demand. Assigning it also sets
	''' PupilID and marks the record changed when the pupil differs from the current one.
	''' </summary>
	Public Overloads Property PupilID_PupilLK As LKPupilViewModel
		Get
			' The cached pupil is reused only while its ID matches PupilID. A missing or
			' mismatched cache starts a load on a pool thread.
			If Me.PupilID.HasValue AndAlso (m_PupilID_PupilLK Is Nothing OrElse (m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> Me.PupilID)) Then
				' The task is neither awaited nor stored, so the getter never learns how the load
				' ends. For example, if PupilID is 5 and the cache holds pupil 3, then 3 <> 5
				' starts a load and this call returns pupil 3. If PupilID is empty, HasValue is
				' False, no load starts, and the getter returns whatever the cache holds without
				' checking it.
				Task.Run(Async Function()
							 ' The loaded pupil goes straight into the backing field and bypasses
							 ' the setter, so a background load never marks the record or its
							 ' parent collection modified.
							 Dim reply = Await New PupilProxy().PupilLookupItemAsync(Me.PupilID.Value, False)
							 ' A reply without Success leaves the cache as it was, so a later read
							 ' still sees a mismatch and tries again. A successful reply wraps the
							 ' model in a new LKPupilViewModel, so the cache is replaced rather
							 ' than updated in place.
							 If reply.Success Then Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
						 End Function)
			End If
			' Returns without waiting for the load. Right after PupilID changes, this is Nothing
			' or the previous pupil, and every field below sees that value until the load
			' finishes. Reads made in the meantime still find the cache stale and queue further
			' loads.
			Return m_PupilID_PupilLK
		End Get
		Set(value As LKPupilViewModel)
			' The cache is replaced before the comparison, even when the pupil matches and nothing
			' gets flagged. For example, PupilID 3 with value.ID 7 gives 3 <> 7, so PupilID
			' becomes 7 and the change is flagged. With value.ID 3, the cached object is swapped
			' and nothing is flagged.
			m_PupilID_PupilLK = value
			' With PupilID empty, PupilID <> ID yields Nothing rather than True. The explicit Is
			' Nothing test is what makes picking a pupil for an empty record count as a change.
			' Setting Nothing only clears the cache: PupilID stays, and the next read loads that
			' same pupil again.
			If m_PupilID_PupilLK IsNot Nothing AndAlso (Me.PupilID <> m_PupilID_PupilLK.ID OrElse Me.PupilID Is Nothing) Then
				' Writing PupilID after the cache makes the two agree, so the next getter read
				' finds the cache current and starts no load.
				Me.PupilID = m_PupilID_PupilLK.ID
				' An attached item reports the change on its parent collection instead of on
				' itself; a detached item flags itself.
				If Me.Attached Then
					' ParentCollection is read only when Attached is True, so a detached item
					' never touches a parent.
					Me.ParentCollection.Modified = True
				Else
					Me.Modified = True
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' The display name has no label or Visible rule of its own. Outside design mode it is Nothing
	''' until a pupil is cached.
	''' </summary>
	Public ReadOnly Property PupilID_DisplayName As String
		Get
			' Design mode returns a fixed placeholder, so the designer never reads the lookup or
			' starts a load.
			If Bootstrapper.IsDesignMode Then
				Return "(DisplayName)"
			Else
				' ?. stops at an empty cache and returns Nothing instead of throwing. The read
				' through PupilID_PupilLK can itself start a load when the cache is stale.
				Return Me.PupilID_PupilLK?.DisplayName
			End If
		End Get
	End Property

	<VSEditor("tblPupil", "PupilNo")>
	Public ReadOnly Property PupilID_PupilNo As Integer
		Get
			' Design mode returns 1 rather than 0, so the View-mode zero test in
			' PupilID_PupilNo_Visible does not treat the placeholder as empty.
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' ?. gives Integer? here. When the pupil is not loaded, the Nothing converts to 0,
				' so an unloaded pupil reads as number 0.
				Return Me.PupilID_PupilLK?.PupilNo
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Label As String
		Get
			' If the user lookup reports success without writing result, the label is this empty
			' string.
			Dim result As String = ""
			' A user-supplied label wins. Otherwise the text keyed "PupilNo" is used, with "Pupil
			' No" as its default.
			If UserGetLabelDsc("PupilID_PupilNo", result) = False Then
				' Every label property follows this shape with its own names. The user lookup gets
				' the full property name, and the text key drops the PupilID_ prefix:
				' PupilID_PupilNo looks up PupilNo.
				result = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
		Get
			' Every field uses this visibility rule. A user-code Hide or Show always wins. With no
			' user code, the field shows in edit modes and, in View mode, only when it has a
			' value. Any other result hides the field.
			Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
				' UserCodeCheckVisibility is asked again on every read, using the full property
				' name with its PupilID_ prefix.
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' Only View mode tests the value. In any other view mode, with no user code,
					' the field shows even when the number is 0.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' 0 covers both an unset number and a pupil still loading, so in View mode
						' the field stays hidden until the load completes.
						If Me.PupilID_PupilNo = 0 Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The attribute names tblContact, yet the value is read from the pupil lookup like the other
	''' fields here.
	''' </summary>
	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property PupilID_LastName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(LastName Value)"
			Else
				Return Me.PupilID_PupilLK?.LastName
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_LastName", result) = False Then
				result = EnsembleViewModel.GetTextString("LastName", "Last Name")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_LastName_Visible As Boolean
		Get
			' This is the same rule as PupilNo, with the empty test made on text instead of on 0.
			Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In VB string equality, Nothing equals "". A missing surname and an
						' unloaded pupil therefore both hide the field in View mode.
						If Me.PupilID_LastName = "" Then
							Return False
						End If
					End If
					' Non-View modes reach this line with any surname, including Nothing while the
					' pupil loads.
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' The text can hold up to 10000 characters, as the attribute states, and arrives unchanged
	''' from the lookup.
	''' </summary>
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DietaryNeeds As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DietaryNeeds Value)"
			Else
				Return Me.PupilID_PupilLK?.DietaryNeeds
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_DietaryNeeds", result) = False Then
				result = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Text made only of spaces is not equal to "", so it counts as a value and
						' shows the field in View mode.
						If Me.PupilID_DietaryNeeds = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalNotes As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(MedicalNotes Value)"
			Else
				' Like the other text fields, this is Nothing while the pupil is unloaded, and the
				' value is not trimmed or formatted here.
				Return Me.PupilID_PupilLK?.MedicalNotes
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_MedicalNotes", result) = False Then
				result = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' As with DietaryNeeds, the test is on the exact value, so only Nothing or
						' "" hides the field.
						If Me.PupilID_MedicalNotes = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalInformationXML As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(MedicalInformationXML Value)"
			Else
				Return Me.PupilID_PupilLK?.MedicalInformationXML
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
		Get
			' result starts empty, as in the label properties. A True from UserGetFormattedValue
			' returns whatever result holds at that point.
			Dim result As String = ""
			If UserGetFormattedValue("PupilID_MedicalInformationXML", result) = False Then
				' Reached only when no user-supplied formatted value exists. The raw XML is passed
				' on as is, and it is Nothing while the pupil is not loaded.
				result = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_MedicalInformationXML", result) = False Then
				result = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Visibility tests the raw XML, not the _Formatted text, so the rule does
						' not depend on what FormatXMLContent or user formatting return.
						If Me.PupilID_MedicalInformationXML = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "UPID", MaxLength:=50)>
	Public ReadOnly Property PupilID_UPID As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(UPID Value)"
			Else
				' UPID comes straight from the lookup, and the attribute caps it at 50 characters.
				Return Me.PupilID_PupilLK?.UPID
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_UPID", result) = False Then
				result = EnsembleViewModel.GetTextString("UPID", "UPID")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_UPID_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' The same empty-text test applies, so an unloaded pupil and a blank UPID
						' both hide the field in View mode.
						If Me.PupilID_UPID = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "FreeSchoolMeals")>
	Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' Nothing from an unloaded pupil converts to False, so the flag reads as unset
				' until the load completes.
				Return Me.PupilID_PupilLK?.FreeSchoolMeals
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_FreeSchoolMeals", result) = False Then
				result = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' A flag has no empty value, so with no user code it is shown in View mode as
					' well as in edit modes, even while it reads False.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "SEN", MaxLength:=4)>
	Public ReadOnly Property PupilID_SEN As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(SEN Value)"
			Else
				' SEN is text capped at 4 characters by the attribute, and it is read from the
				' lookup like the other text fields.
				Return Me.PupilID_PupilLK?.SEN
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_SEN", result) = False Then
				result = EnsembleViewModel.GetTextString("SEN", "SEN")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_SEN_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_SEN")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A blank SEN and an unloaded pupil both compare equal to "", so either
						' hides the field in View mode.
						If Me.PupilID_SEN = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "LookedAfterChild")>
	Public ReadOnly Property PupilID_LookedAfterChild As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' As with FreeSchoolMeals, an unloaded pupil gives Nothing, which converts to
				' False.
				Return Me.PupilID_PupilLK?.LookedAfterChild
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_LookedAfterChild", result) = False Then
				result = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' View mode adds no test here, so with no user code this flag shows in every
					' mode.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Adult")>
	Public ReadOnly Property PupilID_Adult As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				' Adult follows the same Boolean conversion, so an unloaded pupil reads as False.
				Return Me.PupilID_PupilLK?.Adult
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Adult", result) = False Then
				result = EnsembleViewModel.GetTextString("Adult", "Adult")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Adult_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					' As with the other flags, View mode adds no value test, so the field shows
					' whenever user code does not decide.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DisabilityNote As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DisabilityNote Value)"
			Else
				' The disability note is free text up to 10000 characters and is Nothing while the
				' pupil is unloaded.
				Return Me.PupilID_PupilLK?.DisabilityNote
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_DisabilityNote", result) = False Then
				result = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' The same "" comparison applies, so Nothing and an empty note both hide
						' the field in View mode.
						If Me.PupilID_DisabilityNote = "" Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability1")>
	Public ReadOnly Property PupilID_Disability1 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				' Design mode returns a fixed parsed Guid and never Nothing, so design-time reads
				' of the disability fields always have a value.
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' The lookup's Guid? passes through unchanged, so an unloaded pupil and an unset
				' entry both give Nothing.
				Return Me.PupilID_PupilLK?.Disability1
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability1", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability1_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Nothing covers both an unset entry and an unloaded pupil, so either
						' hides the field in View mode.
						If Me.PupilID_Disability1 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability2")>
	Public ReadOnly Property PupilID_Disability2 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' Each DisabilityN getter reads only its own property of the lookup, and the
				' getters do not depend on one another.
				Return Me.PupilID_PupilLK?.Disability2
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability2", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability2_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Disability2 to Disability8 repeat Disability1's rule: emptiness in View
						' mode is decided by Is Nothing, not by comparing against any particular
						' Guid.
						If Me.PupilID_Disability2 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability3")>
	Public ReadOnly Property PupilID_Disability3 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability3
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability3", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability3_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A value here hides nothing else, because each disability field's
						' visibility looks only at its own entry.
						If Me.PupilID_Disability3 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability4")>
	Public ReadOnly Property PupilID_Disability4 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability4
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability4", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability4_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Here too, user code decides first, and the Nothing test applies only
						' when user code returns NoUserCode in View mode.
						If Me.PupilID_Disability4 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability5")>
	Public ReadOnly Property PupilID_Disability5 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability5
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability5", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability5_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.PupilID_Disability5 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability6")>
	Public ReadOnly Property PupilID_Disability6 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability6
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability6", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability6_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In edit modes this field shows even when the entry is Nothing, because
						' the Nothing test runs only in View mode.
						If Me.PupilID_Disability6 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability7")>
	Public ReadOnly Property PupilID_Disability7 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability7
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability7", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability7_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.PupilID_Disability7 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "Disability8")>
	Public ReadOnly Property PupilID_Disability8 As Guid?
		Get
			If Bootstrapper.IsDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.PupilID_PupilLK?.Disability8
			End If
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Label As String
		Get
			Dim result As String = ""
			If UserGetLabelDsc("PupilID_Disability8", result) = False Then
				result = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property PupilID_Disability8_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.NoUserCode
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' This is the same rule as the other disability fields, so an unloaded
						' pupil hides this field in View mode until the load completes.
						If Me.PupilID_Disability8 Is Nothing Then
							Return False
						End If
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	<VSEditor("tblPupil", "SchoolYearOffset")>
	Public ReadOnly Property PupilID_SchoolYearOffset As Integer
		Get
			' Design mode returns 1, the same placeholder as PupilNo.
			If Bootstrapper.IsDesignMode Then
				Return 1
			Else
				' Nothing from an unloaded pupil converts to 0, the same as a stored offset of 0.
				' This field has no label or visibility rule of its own.
				Return Me.PupilID_PupilLK?.SchoolYearOffset
			End If
		End Get
	End Property
#End Region


End Class
