' Exposes read-only display values for a prospectus list item, copied on every read from linked
' lookup objects: a contact, two forms (an additional-information form and a hire-information
' form) and a prospectus. Most values come in a group of getters: the value itself, a _Label, a
' _Visible and, for form types, a _Formatted text. Labels, visibility and formatted text first ask
' user-code hooks (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and use a
' built-in rule only when the hook gives no answer. In design mode every value getter returns a
' fixed literal instead of reading a lookup. No state is kept in this part of the class, so each
' getter recomputes its result from the current lookups and ViewMode.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Tortenix.Xperios.AI
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Bootstrapper
Imports VelneNor.SDK

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    ''' <summary>
    ''' Every _Visible getter here uses the same three-way rule. A user-code Hide or Show answer
    ''' wins outright. Notspecified falls back to a default. Any other enum value hides the field.
    ''' For the account number, the default depends on ViewMode and on whether VenueID_AccountNo is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property VenueID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides an empty value. In any other ViewMode the field is
                    ' shown even when it has nothing in it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = operator treats Nothing and "" as equal, so an account
                        ' number that is Nothing is hidden here just like an empty one.
                        If VenueID_AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A CheckVisibilityEnum value outside Hide, Show and Notspecified hides the field
                ' rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The customer number is read from VenueID_ContactLK on each call and never cached, so it
    ''' follows whatever contact that property currently returns.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property VenueID_CustomerNo As Integer
        Get
            ' In design mode the getter returns 1 without touching the contact lookup, so the
            ' field counts as filled and shows in View mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    ' 0 stands for "no contact". VenueID_CustomerNo_Visible relies on this when it
                    ' hides the field in View mode.
                    Return 0
                Else
                    Return contact.CustomerNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first, under the prefixed name "VenueID_CustomerNo". If it returns
    ''' True, result is returned as the call left it. Only when it returns False is the language
    ''' string for key "CustomerNo" used, with "Customer No" as the default text.
    ''' </summary>
    Public ReadOnly Property VenueID_CustomerNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_CustomerNo", result) Then
                result = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The default rule for the customer number is tested against the integer value, not against
    ''' whether a contact exists.
    ''' </summary>
    Public ReadOnly Property VenueID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A contact whose CustomerNo really is 0 cannot be told apart from a
                        ' missing contact. In View mode both are hidden.
                        If VenueID_CustomerNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns a nullable Guid taken from the contact's SchoolArea. Return Nothing below produces a
    ''' Guid? with no value, which is exactly what the _Visible getter tests through HasValue.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property VenueID_SchoolArea As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a constant string, so HasValue is True
            ' and the field shows in View mode while designing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    Return Nothing
                Else
                    Return contact.SchoolArea
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override name "VenueID_SchoolArea" and the language key "SchoolArea" differ, so a
    ''' user-code override and a translation are set under different names for the same label.
    ''' </summary>
    Public ReadOnly Property VenueID_SchoolArea_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_SchoolArea", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden only when the Guid? has no value. Any Guid held at all
    ''' counts as present.
    ''' </summary>
    Public ReadOnly Property VenueID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not VenueID_SchoolArea.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The centre area takes the same read path as the school area: a design-mode constant, Nothing
    ''' when there is no contact, and otherwise the contact's CentreArea.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property VenueID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    Return Nothing
                Else
                    Return contact.CentreArea
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override name "VenueID_CentreArea", language key "CentreArea", default text "Centre Area".
    ''' </summary>
    Public ReadOnly Property VenueID_CentreArea_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_CentreArea", result) Then
                result = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with the school area, a missing contact yields a Guid? without a value, so the field is
    ''' hidden in View mode.
    ''' </summary>
    Public ReadOnly Property VenueID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not VenueID_CentreArea.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The teacher area follows the same rules. The three area getters differ only in which contact
    ''' member they return.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property VenueID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    Return Nothing
                Else
                    Return contact.TeacherArea
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override name "VenueID_TeacherArea", language key "TeacherArea", default text "Teacher
    ''' Area".
    ''' </summary>
    Public ReadOnly Property VenueID_TeacherArea_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_TeacherArea", result) Then
                result = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The default rule uses HasValue on VenueID_TeacherArea, so the value is read once more
    ''' through the contact lookup each time visibility is asked.
    ''' </summary>
    Public ReadOnly Property VenueID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not VenueID_TeacherArea.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The school name is Nothing, not "", when there is no contact. Callers comparing it with VB's
    ''' = see both as empty, but calling an instance member such as Length on the result would
    ''' throw.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property VenueID_SchoolName As String
        Get
            ' The design-mode literal is non-empty, so the school name shows in View mode while
            ' designing.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    Return Nothing
                Else
                    Return contact.SchoolName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override name "VenueID_SchoolName", language key "SchoolName", default text "School Name".
    ''' </summary>
    Public ReadOnly Property VenueID_SchoolName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_SchoolName", result) Then
                result = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode the name is hidden when it is Nothing or "". A string of spaces counts as
    ''' filled and stays visible.
    ''' </summary>
    Public ReadOnly Property VenueID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If VenueID_SchoolName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The description of the form returned by AdditionalInformationForm_TortenixFormLK, or Nothing
    ''' when no form is linked.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' The lookup property is read once into a local, and both the Nothing check and
                ' the member read use that single result.
                Dim form As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return Nothing
                Else
                    Return form.TortenixFormDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is queried with the prefixed name, so a per-field override can still give
    ''' the additional and hire descriptions different labels.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", result) Then
                ' Both form description fields use the same key and default text. Without a
                ' user-code label, the additional and hire form fields both read "Tortenix Form",
                ' and changing that translation changes both.
                result = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when there is no linked form, because the description is then Nothing
    ''' and compares equal to "".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AdditionalInformationForm_TortenixFormDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The numeric form type: 0 when no form is linked, 1 in design mode, otherwise the linked
    ''' form's TortenixFormType. AdditionalInformationForm_TortenixFormType_Formatted turns it into
    ''' text.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim form As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return 0
                Else
                    Return form.TortenixFormType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A formatted value from UserGetFormattedValue takes precedence. Otherwise codes 1 to 8 map to
    ''' fixed English texts, which are not passed through the language lookup. For example, type 6
    ''' gives "Hire Application", and in design mode type 1 gives "Audition Application".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", result) Then
                Select Case AdditionalInformationForm_TortenixFormType
                    Case 1
                        result = "Audition Application"
                    Case 2
                        result = "Event Application"
                    Case 3
                        result = "Exam Application"
                    Case 4
                        result = "Group Application"
                    Case 5
                        result = "Tuition Application"
                    Case 6
                        result = "Hire Application"
                    Case 7
                        result = "Record Card"
                    Case 8
                        result = "Note Of Interest"
                    ' Case Else catches 0 (no linked form) and any code outside 1 to 8, such as 9,
                    ' and yields an empty string.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The key "TortenixFormType" and its default text are shared with the hire form's type label,
    ''' so one translation changes both.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", result) Then
                result = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode the type is hidden when it is 0, that is, when no form is linked or the form
    ''' itself stores 0.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AdditionalInformationForm_TortenixFormType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-type option getters never look at ViewMode or at the current type. With Notspecified
    ''' each option is shown even when a different type is selected, and only a user-code Hide
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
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
    ''' The same rule applies to the Event Application option. The key passed to
    ''' UserCodeCheckVisibility is the property name without "_Visible".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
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
    ''' The Exam Application option is visible unless user code returns Hide or an unhandled enum
    ''' value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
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
    ''' The Group Application option follows the same user-code-only rule as the other type options.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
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
    ''' The Tuition Application option follows the same rule; its key ends in "_TuitionApplication".
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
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
    ''' The Hire Application option on the additional form is controlled separately from the hire
    ''' form's option of the same name, because the keys differ by prefix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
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
    ''' The Record Card option corresponds to type 7 in the _Formatted mapping, but its visibility
    ''' does not depend on that value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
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
    ''' The Note Of Interest option (type 8) is the last code the _Formatted mapping knows.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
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
    ''' False both in design mode and when no form is linked, so an unchecked flag and a missing
    ''' form look the same to a binding.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim form As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return False
                Else
                    Return form.AllowTeacherToView
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key "AllowTeacherToView" and its default text are shared with the hire form's label.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", result) Then
                result = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the description and the type, this flag is shown in every mode when Notspecified, so
    ''' a False value is still visible in View mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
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
    ''' The archive label's key "Archive" and its default text are both "Archive", and both are
    ''' shared with the hire form's archive label.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility reads no value. Without a user-code answer it is always shown.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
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
    ''' This mirrors the additional information form but reads HireInformationForm_TortenixFormLK.
    ''' The two sets of properties are parallel and must be edited together to stay alike.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc As String
        Get
            ' Design mode returns the same literal as the additional form's description, so both
            ' fields read alike while designing.
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' Reads HireInformationForm_TortenixFormLK. When that is Nothing, the description
                ' is Nothing and is hidden in View mode.
                Dim form As LKTortenixFormViewModel = HireInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return Nothing
                Else
                    Return form.TortenixFormDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the override name passed to UserGetLabelDsc differs from the additional form's
    ''' description label getter.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireInformationForm_TortenixFormDsc", result) Then
                result = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The default rule is the same as for the additional form: hidden in View mode when the
    ''' description compares equal to "".
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If HireInformationForm_TortenixFormDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hire form's numeric type: 0 without a linked form, 1 in design mode.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property HireInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim form As LKTortenixFormViewModel = HireInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return 0
                Else
                    Return form.TortenixFormType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The mapping table repeats the additional form's table. A new type code has to be added to
    ''' both Select blocks, or it formats as "" here only. Example: a hire form of type 3 gives
    ''' "Exam Application".
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("HireInformationForm_TortenixFormType", result) Then
                Select Case HireInformationForm_TortenixFormType
                    Case 1
                        result = "Audition Application"
                    Case 2
                        result = "Event Application"
                    Case 3
                        result = "Exam Application"
                    Case 4
                        result = "Group Application"
                    Case 5
                        result = "Tuition Application"
                    Case 6
                        result = "Hire Application"
                    Case 7
                        result = "Record Card"
                    Case 8
                        result = "Note Of Interest"
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The language key "TortenixFormType" is shared with the additional form's type label. The
    ''' override name here starts with "HireInformationForm_".
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireInformationForm_TortenixFormType", result) Then
                result = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the hire form type is 0; shown in all other modes.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If HireInformationForm_TortenixFormType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hire form's Audition Application option is visible unless user code hides it, whatever
    ''' the selected type.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_AuditionApplication")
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
    ''' The Event Application option uses the hire-prefixed key, so it is hidden or shown
    ''' independently of the additional form's option.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_EventApplication")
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
    ''' The Exam Application option follows the user-code-only rule, with no default based on
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_ExamApplication")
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
    ''' The Group Application option follows the same rule.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_GroupApplication")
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
    ''' The Tuition Application option follows the same rule.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_TuitionApplication")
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
    ''' The Hire Application option follows the same rule.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_HireApplication")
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
    ''' The Record Card option follows the same rule.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_RecordCard")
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
    ''' The Note Of Interest option, the final code of the hire mapping, follows the same rule.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormType_NoteOfInterest")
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
    ''' As on the additional form, a missing hire form and an unchecked flag both return False.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property HireInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim form As LKTortenixFormViewModel = HireInformationForm_TortenixFormLK
                If form Is Nothing Then
                    Return False
                Else
                    Return form.AllowTeacherToView
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same language key and default text as the additional form's AllowTeacherToView label.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_AllowTeacherToView_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireInformationForm_AllowTeacherToView", result) Then
                result = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless user code hides it, regardless of the flag's value.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_AllowTeacherToView")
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
    ''' The override name differs from the additional form's archive label, but the language key
    ''' "Archive" is shared.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("HireInformationForm_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like the additional form's archive field, this ignores ViewMode and any value.
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_Archive")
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
    ''' The prospectus description from Prospectus_ProspectusLK: Nothing when no prospectus is
    ''' linked, and a fixed literal in design mode.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public ReadOnly Property Prospectus_ProspectusDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ProspectusDsc Value)"
            Else
                Dim prospectusLookup As LKProspectusViewModel = Prospectus_ProspectusLK
                If prospectusLookup Is Nothing Then
                    Return Nothing
                Else
                    Return prospectusLookup.ProspectusDsc
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "ProspectusDsc" uses the default text "Prospectus" rather than a spaced-out
    ''' form of the field name, unlike the other labels here.
    ''' </summary>
    Public ReadOnly Property Prospectus_ProspectusDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Prospectus_ProspectusDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            End If
            Return result
        End Get
    End Property

#Region "Interface"

#End Region

#Region "IDragAndDropCollectionViewModel"

#End Region

#Region "IDataErrorInfo"
#End Region

#Region "String Functions"

#End Region

#Region "Core Data Functions"

#End Region

#Region "Command procedures"
#End Region

#Region "Relationship Commands"
#End Region

#Region "New Commands"
#End Region

#Region "View Functions"

#End Region

#Region "Design Mode Functions"

#End Region

#Region "GoDefaultValueProperties"
#End Region

#Region "GoDefaultModelProperties"
#End Region

#Region "Optimistic Concurrency"
#End Region
End Class
