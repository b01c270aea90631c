' Exposes display-ready values for a booking pupil that come from related lookups (a contact, a
' gender and a form), each with a localisable label and a visibility flag, and loads that contact
' lookup and the item itself on demand. Each value reads a lookup object through a
' null-conditional access, so a lookup that has not been loaded yields Nothing, False or 0 instead
' of failing. Each _Label property asks UserGetLabelDsc for a user override first and otherwise
' falls back to XperiosLanguage. Each _Visible property asks UserCodeCheckVisibility first and
' only then applies a default tied to ViewMode. EnsureContact2ID_ContactLKLoadedAsync fills
' m_Contact2ID_ContactLK from ContactProxy, and EnsureItemLoadedAsync calls GetItemAsync only
' while ItemModel is Nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingPupilViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Dependant Object Properties "

    ''' <summary>
    ''' Every value property in this region has the same shape: in design mode it returns a fixed
    ''' literal and never touches a lookup, otherwise it reads one member of a lookup object through
    ''' ?. so that a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property Contact2ID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Contact2ID_ContactLK is read with ?., so until a contact lookup is held this
                ' returns Nothing, which the View-mode check in Contact2ID_TeacherArea_Visible
                ' treats as empty.
                Return Contact2ID_ContactLK?.TeacherArea
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_TeacherArea_Label As String
        Get
            Dim label As String = ""
            ' The variable is passed to UserGetLabelDsc and returned afterwards, so when it
            ' reports True the result is whatever the call left in label; only on False is the
            ' language lookup used, with the English text as its fallback.
            If Not UserGetLabelDsc("Contact2ID_TeacherArea", label) Then
                label = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Contact2ID_TeacherArea_Visible As Boolean
        Get
            ' The user hook always decides first: Hide and Show are final, and only Notspecified
            ' falls through to the ViewMode default below.
            Select Case UserCodeCheckVisibility("Contact2ID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty value is hidden; in every other mode the field
                            ' is shown even when empty, presumably so that it can be filled in.
                            If Contact2ID_TeacherArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value not matched above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' SchoolName comes from the same contact lookup as TeacherArea, so both are
                ' Nothing until that lookup is loaded.
                Return Contact2ID_ContactLK?.SchoolName
            End If
        End Get
    End Property
    Public ReadOnly Property Contact2ID_SchoolName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact2ID_SchoolName", label) Then
                label = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Contact2ID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In Visual Basic, comparing a Nothing string with "" gives True, so
                            ' with no contact lookup loaded, Contact2ID_SchoolName is Nothing, the
                            ' test succeeds and the field is hidden in View mode.
                            If Contact2ID_SchoolName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public ReadOnly Property Gender_GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderDsc Value)"
            Else
                ' Gender values read Gender_GenderLK, so every one of them is empty until that
                ' lookup is present.
                Return Gender_GenderLK?.GenderDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Gender_GenderDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Gender_GenderDsc", label) Then
                label = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Gender_GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Same View-mode rule as SchoolName: a Nothing or "" gender
                            ' description hides the field.
                            If Gender_GenderDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGender", "SelfIdentify")>
    Public ReadOnly Property Gender_SelfIdentify As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The ?. access yields a nullable Boolean; If(..., False) turns a missing gender
                ' lookup into False, so the property never returns Nothing.
                Return If(Gender_GenderLK?.SelfIdentify, False)
            End If
        End Get
    End Property
    Public ReadOnly Property Gender_SelfIdentify_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Gender_SelfIdentify", label) Then
                label = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Gender_SelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so Notspecified shows this Boolean
                    ' field in every ViewMode; a Boolean has no empty state to hide on.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public ReadOnly Property Gender_Pronoun As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronoun Value)"
            Else
                Return Gender_GenderLK?.Pronoun
            End If
        End Get
    End Property
    Public ReadOnly Property Gender_Pronoun_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Gender_Pronoun", label) Then
                label = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Gender_Pronoun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Pronoun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing or blank pronoun hides the field in View mode only.
                            If Gender_Pronoun = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility flag in this file, with no value property
    ''' alongside them.
    ''' </summary>
    Public ReadOnly Property Gender_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Gender_Archive", label) Then
                ' The fallback language key "Archive" is shared with
                ' MedicalInformationForm_Archive_Label, while the user override keys differ, so
                ' the two labels can be overridden separately but share one default translation.
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Gender_Archive_Visible As Boolean
        Get
            ' Notspecified always shows this flag, whatever the ViewMode.
            Select Case UserCodeCheckVisibility("Gender_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property MedicalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' Form values read MedicalInformationForm_TortenixFormLK and are Nothing, False or
                ' 0 while that lookup is missing.
                Return MedicalInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("MedicalInformationForm_TortenixFormDsc", label) Then
                ' The fallback English text is "Tortenix Form", even though the field sits under
                ' MedicalInformationForm.
                label = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Hidden in View mode when the form description is Nothing or "".
                            If MedicalInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property MedicalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing form lookup becomes 0 here, which matches none of the numbered form
                ' types below, so the formatted text is "" and the field is hidden in View mode.
                Return If(MedicalInformationForm_TortenixFormLK?.TortenixFormType, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim fmted As String = ""
            ' UserGetFormattedValue can supply the display text; when it reports False, the
            ' numeric type is mapped to fixed English text, which, unlike the labels, is not
            ' passed through XperiosLanguage.
            If Not UserGetFormattedValue("MedicalInformationForm_TortenixFormType", fmted) Then
                ' For example, a form whose TortenixFormType is 5 is shown as "Tuition
                ' Application", and 8 as "Note Of Interest".
                Select Case MedicalInformationForm_TortenixFormType
                    Case 1 : Return "Audition Application"
                    Case 2 : Return "Event Application"
                    Case 3 : Return "Exam Application"
                    Case 4 : Return "Group Application"
                    Case 5 : Return "Tuition Application"
                    Case 6 : Return "Hire Application"
                    Case 7 : Return "Record Card"
                    Case 8 : Return "Note Of Interest"
                    ' 0, negative numbers and any number above 8 all format as an empty string.
                    Case Else : Return ""
                End Select
            Else
                Return fmted
            End If
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_TortenixFormType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("MedicalInformationForm_TortenixFormType", label) Then
                label = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The View-mode test uses 0 as the empty value, because a missing
                            ' lookup has already been turned into 0 above.
                            If MedicalInformationForm_TortenixFormType = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each form type option from 1 to 8 has its own flag keyed by the field name plus the option
    ''' name; Notspecified shows the option without looking at ViewMode or at the current value.
    ''' </summary>
    Public ReadOnly Property MedicalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            ' Hiding one option here does not change the value or how it is formatted; it only
            ' affects this flag.
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property MedicalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' As with SelfIdentify, a missing form lookup reads as False instead of Nothing.
                Return If(MedicalInformationForm_TortenixFormLK?.AllowTeacherToView, False)
            End If
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("MedicalInformationForm_AllowTeacherToView", label) Then
                label = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows this Boolean in every ViewMode, even when it is False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MedicalInformationForm_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("MedicalInformationForm_Archive", label) Then
                ' Falls back through the same "Archive" language key as Gender_Archive_Label.
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property MedicalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region " Load Methods "

    ''' <summary>
    ''' Loads the contact lookup for this booking pupil by key when the held one is missing or
    ''' belongs to another contact; the dependants of the contact are not requested.
    ''' </summary>
    Public Async Function EnsureContact2ID_ContactLKLoadedAsync() As Task
        ' With no Contact2ID the method returns at once and leaves any lookup already held in
        ' place.
        If Not Contact2ID.HasValue Then Exit Function
        ' Comparing the held lookup's ID with Contact2ID means a changed key forces a reload: if
        ' the held lookup has ID A and Contact2ID is now B, the proxy is called for B, while a
        ' held lookup for B is kept and no server call is made.
        If m_Contact2ID_ContactLK Is Nothing OrElse m_Contact2ID_ContactLK.ID <> Contact2ID.Value Then
            ' The proxy is built with UseMaster, and the call is made with Contact2ID.Value as the
            ' lookup key.
            Dim reply As Core.ServerLKModelReplyContext(Of LKContactModel) = Await New ContactProxy(UseMaster).ContactLookupItemAsync(Contact2ID.Value)
            ' The backing field is replaced only on Success, so after a failed reply it keeps its
            ' previous value, which may still be Nothing or a lookup for another contact; the
            ' method returns no result that tells callers which case happened.
            If reply.Success Then m_Contact2ID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
        End If

    End Function

    ''' <summary>
    ''' Loads the item only when none is held, so repeated calls cost at most one server call while
    ''' ItemModel stays set.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        If ItemModel IsNot Nothing Then
            ' When ItemModel is already present, a newly constructed ServerReplyContext is
            ' returned with no server call, so callers get a reply object on both paths.
            Return New Tortenix.Xperios.Core.ServerReplyContext
        Else
            ' GetItemAsync is called with its default mask of 0 here.
            Return Await GetItemAsync()
        End If
    End Function

#End Region

    ''' <summary>
    ''' IncludeDependantsMask defaults to 0 and is handed on unchanged; the shown code does not read
    ''' or alter it.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)


        ' Delegates to the two-argument GetItemAsync overload with BookingPupil and the mask, and
        ' returns its reply without inspecting it.
        Dim reply As ServerReplyContext = Await GetItemAsync(BookingPupil, IncludeDependantsMask)

        Return reply

    End Function

End Class
