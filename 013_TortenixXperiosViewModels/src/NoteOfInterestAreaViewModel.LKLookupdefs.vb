' Supplies a note-of-interest record card with its form lookup list and with the display values,
' labels and visibility flags of the resolved form entry. TortenixFormLK holds the full lookup
' list. AvailableTortenixFormLK passes that list through the overridden FilterLookup, which keeps
' only note-of-interest forms that are not archived. The value properties read
' TortenixForm_TortenixFormLK and fall back to Nothing, 0 or False when no entry is resolved. Each
' _Label property prefers text from user code and otherwise uses a language string with an English
' default. Each _Visible property lets user code decide first and falls back to rules based on
' ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class NoteOfInterestAreaViewModel
	Inherits RecordCardBaseViewModel(Of NoteOfInterestAreaModel)

#Region "TortenixFormLookup"
	''' <summary>
	''' This is the full, unfiltered list filled by LoadLookupsAsync. Bind to
	''' AvailableTortenixFormLK for the choices a user may pick.
	''' </summary>
	Private _TortenixFormLK As List(Of LKTortenixFormViewModel)
	''' <summary>
	''' The setter only stores the reference and raises no change notification here, so
	''' AvailableTortenixFormLK reflects a new list only when it is read again.
	''' </summary>
	Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
		Get
			Return _TortenixFormLK
		End Get
		Set(value As List(Of LKTortenixFormViewModel))
			_TortenixFormLK = value
		End Set
	End Property

	''' <summary>
	''' Each read builds a new filtered list. Before lookups are loaded the result is Nothing rather
	''' than an empty list.
	''' </summary>
	Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
		Get
			If (TortenixFormLK IsNot Nothing) Then
				' Passing "TortenixForm" picks that branch in FilterLookup. For example, five
				' loaded forms of which two are non-archived NoteOfInterest entries give a
				' two-item list.
				Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
			Else
				Return Nothing
			End If
		End Get
	End Property

    Private m_TortenixForm_TortenixFormLK As LKTortenixFormViewModel
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
	Public ReadOnly Property TortenixForm_TortenixFormDsc() As String
		Get
            ' In the designer no lookups are loaded, so a fixed placeholder text stands in for the
            ' value.
            If IsDesignMode Then
                Return "(TortenixFormDsc Value)"
			End If
            ' Returns Nothing when no form entry is resolved for TortenixForm.
            Return TortenixForm_TortenixFormLK?.TortenixFormDsc
		End Get
	End Property

	Public ReadOnly Property TortenixForm_TortenixFormDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc returns True when user code has written a label into LabelDsc by
            ' reference. Only then is the language lookup with its English default skipped.
            If Not UserGetLabelDsc("TortenixForm_TortenixFormDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property TortenixForm_TortenixFormDsc_Visible As Boolean
		Get
			' User code decides first: Hide and Show are final. Notspecified defers to the view
			' mode, and any other result hides the field.
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case VMViewMode.ViewOnly
                            ' VB string equality treats Nothing as equal to "", so an unresolved
                            ' form, whose description is Nothing, also hides the field in
                            ' view-only mode.
                            If TortenixForm_TortenixFormDsc = "" Then
                                Return False
							Else
								Return True
							End If
						' In any mode other than view-only, the field shows even when it is empty.
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

    ''' <summary>
    ''' Design mode returns a fixed sample type. With no form entry resolved the value is 0.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
	Public ReadOnly Property TortenixForm_TortenixFormType() As Integer
		Get
            If IsDesignMode Then
                Return TortenixFormModel.TortenixFormTypeEnum.AuditionApplication
            End If
            ' When the lookup is Nothing, the null-conditional yields an empty Integer? and If
            ' substitutes 0.
            Return If(TortenixForm_TortenixFormLK?.TortenixFormType, 0)
		End Get
	End Property

	Public ReadOnly Property TortenixForm_TortenixFormType_Formatted() As String
		Get
			Dim forValue As String = ""
			' A user formatter wins. Otherwise fixed English names are returned without any
			' language lookup, and 0 or any unlisted value gives "".
			If Not UserGetFormattedValue("TortenixForm_TortenixFormType", forValue) Then
                ' For example, a resolved NoteOfInterest form gives "Note Of Interest", while an
                ' unresolved one has type 0 and falls to Case Else.
                Select Case TortenixForm_TortenixFormType
                    Case TortenixFormModel.TortenixFormTypeEnum.AuditionApplication
                        Return "Audition Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.EventApplication
                        Return "Event Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.ExamApplication
                        Return "Exam Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.GroupApplication
                        Return "Group Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.TuitionApplication
                        Return "Tuition Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.HireApplication
                        Return "Hire Application"

                    Case TortenixFormModel.TortenixFormTypeEnum.RecordCard
                        Return "Record Card"

                    Case TortenixFormModel.TortenixFormTypeEnum.NoteOfInterest
                        Return "Note Of Interest"

                    Case Else
                        Return ""

                End Select
			End If
			' This line is reached only when user code supplied the formatted text through
			' forValue by reference.
			Return forValue
		End Get
	End Property

    Public ReadOnly Property TortenixForm_TortenixFormType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TortenixForm_TortenixFormType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TortenixForm_TortenixFormType_Visible As Boolean
		Get
			' The order matches the description field: user code first, then the view mode, with
			' unknown results hidden.
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case VMViewMode.ViewOnly
                            ' For an Integer, Nothing means 0, so a missing form type hides this
                            ' field in view-only mode.
                            If TortenixForm_TortenixFormType = Nothing Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Each per-type flag is shown unless user code hides it. View mode plays no part here.
	''' </summary>
	Public ReadOnly Property TortenixForm_TortenixFormType_AuditionApplication_Visible As Boolean
		Get
			' The name passed to user code is the field name plus the enum member name. The other
			' seven flags below follow the same pattern for the remaining TortenixFormTypeEnum
			' members.
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_AuditionApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_EventApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_EventApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_ExamApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_ExamApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_GroupApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_GroupApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_TuitionApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_TuitionApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_HireApplication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_HireApplication")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_RecordCard_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_RecordCard")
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
	Public ReadOnly Property TortenixForm_TortenixFormType_NoteOfInterest_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_NoteOfInterest")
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

    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
	Public ReadOnly Property TortenixForm_AllowTeacherToView() As Boolean
		Get
			' Design mode shows the flag as unchecked instead of reading a lookup.
			If IsDesignMode Then
				Return False
			End If
            ' Returns False when no form entry is resolved.
            Return If(TortenixForm_TortenixFormLK?.AllowTeacherToView, False)
		End Get
	End Property

	Public ReadOnly Property TortenixForm_AllowTeacherToView_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The user label key is the full property stem, while the language key drops the
            ' TortenixForm_ prefix.
            If Not UserGetLabelDsc("TortenixForm_AllowTeacherToView", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property TortenixForm_AllowTeacherToView_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_AllowTeacherToView")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Both view-mode branches return True. When user code does not decide, the
					' flag therefore shows in every mode, even when it is False.
					Select Case Me.ViewMode
						Case VMViewMode.ViewOnly
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property TortenixForm_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The user code key is "TortenixForm_Archive" and the English fallback is "Archive".
            If Not UserGetLabelDsc("TortenixForm_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property TortenixForm_Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TortenixForm_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' As with AllowTeacherToView, only user code returning Hide or an unknown
					' result hides this field.
					Select Case Me.ViewMode
						Case VMViewMode.ViewOnly
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region


#Region "Lookup List Filters"
	''' <summary>
	''' Only forms of type NoteOfInterest that are not archived are kept. A record whose saved form
	''' was later archived will not find that form in this list. Every item must implement
	''' ILKTortenixFormViewModel or DirectCast throws. Any other lookup name is handled by the base
	''' class.
	''' </summary>
	Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "TortenixForm"
                ' Each kept item must pass both tests. AndAlso skips the Archive test for items of
                ' any other type. For example, (NoteOfInterest, not archived) is kept, while
                ' (NoteOfInterest, archived) and (RecordCard, not archived) are dropped. ToList
                ' returns a new list and leaves LKList unchanged.
                Return LKList.Where(Function(x) DirectCast(x, ILKTortenixFormViewModel).TortenixFormType = TortenixFormModel.TortenixFormTypeEnum.NoteOfInterest AndAlso DirectCast(x, ILKTortenixFormViewModel).Archive = False).ToList

            Case Else
                ' The base class receives the same name and list unchanged, so its result is
                ' returned as is.
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

#End Region


End Class
