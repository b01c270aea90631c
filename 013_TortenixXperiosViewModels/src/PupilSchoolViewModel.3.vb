' Exposes read-only, display-ready pupil fields for binding, each read through the PupilID_PupilLK
' object with a null-conditional access, and each returning a fixed value instead when
' Bootstrapper.IsDesignMode is set. Most fields come as a group: the value, a _Label that asks
' UserGetLabelDsc first and falls back to an XperiosLanguage string, and a _Visible that asks
' UserCodeCheckVisibility first and applies its own rule only when that hook answers Notspecified.
' The two date fields also have a _Formatted string, where the UserGetFormattedValue hook is
' checked before the built-in format. The _Visible rules read ViewMode and the value properties,
' so their result changes with the loaded record and the current mode.
Imports Tortenix.Xperios.Core

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties: Schoolwide SchoolName "
    ''' <summary>
    ''' Label for the education establishment field; the same two-step lookup is used by every
    ''' _Label property below, keyed by the property name for the hook and by the bare field name
    ''' for the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim _Label As String = ""
            ' When the hook reports False, the text comes from XperiosLanguage using the key
            ' "EducationEstablishment" and the English default given; when it reports True,
            ' whatever the hook left in _Label is returned unchanged, even an empty string.
            If UserGetLabelDsc("PupilID_EducationEstablishment", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the education establishment field, decided by the user hook first and then by
    ''' the view mode and whether the field has a value.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            ' The hook result wins: Hide and Show are returned directly and the local rule below
            ' is never reached for them.
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, edit mode hides the field while it is empty; any other
                ' view mode shows it whatever its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' In Visual Basic a string compared with "" by = is also equal when it is
                        ' Nothing, so a missing value and an empty one both hide the field here.
                        If Me.PupilID_EducationEstablishment = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any hook result other than the three handled values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide ContactShareInfoQuestionDate "
    ''' <summary>
    ''' Nullable date read from the pupil record; the attribute names table tblPupil and column
    ''' ContactShareInfoQuestionDate.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As Date?
        Get
            ' In design mode the getter returns a fixed date and never touches PupilID_PupilLK, so
            ' no record is needed to render the view.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The ?. operator yields Nothing when PupilID_PupilLK is Nothing, so the property
            ' returns no value instead of throwing.
            Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the question date; the user hook may supply the whole string, otherwise a
    ''' built-in short format is used.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim _ValueAsString As String = ""
            ' When the hook returns True its text is used as is, and the date is not formatted
            ' here at all.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", _ValueAsString) = False Then
                ' Without a date the result stays the empty string it was initialised with.
                If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The pattern gives a two-digit day, the month abbreviation and a two-digit
                    ' year, separated by hyphens; the month name comes from CurrentUICulture of
                    ' the calling thread, not CurrentCulture, so it follows the UI language.
                    _ValueAsString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return _ValueAsString
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language fallback as the other labels, with "ContactShareInfoQuestionDate" as
    ''' the language key.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the question date; in edit mode with no hook decision the field is hidden
    ''' when the nullable date has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' Is Nothing on a Date? is true only when HasValue is False, so any stored
                        ' date, whatever it is, keeps the field visible.
                        If Me.PupilID_ContactShareInfoQuestionDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Contact1ShareInfoAllowed "
    ''' <summary>
    ''' Boolean flag from tblPupil; it is read from the same lookup object as the other fields.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
        Get
            ' Design mode gets False as a fixed value, independent of any record.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The ?. access produces a nullable Boolean that the getter then returns as its plain
            ' Boolean result.
            Return Me.PupilID_PupilLK?.Contact1ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Label for the first contact's share flag, key "Contact1ShareInfoAllowed" when the hook has
    ''' none.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' For this flag the local rule does not look at the value: with Notspecified the result is
    ''' True in every view mode, because the edit-mode branch holds no statements.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Else
                    End If
                    ' Reached for Notspecified whether or not ViewMode is EditMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Contact2ShareInfoAllowed "
    ''' <summary>
    ''' Second contact's share flag, built the same way as the first contact's.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Same nullable-to-Boolean return as the first contact's flag.
            Return Me.PupilID_PupilLK?.Contact2ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Label uses the language key "Contact2ShareInfoAllowed" as fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' As with the first contact's flag, a Notspecified answer always shows the field, since a
    ''' Boolean has no empty state to test.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide NationalityCode "
    ''' <summary>
    ''' Nationality code string; the attribute carries a MaxLength of 3 for the tblPupil column.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a descriptive text in place of a real code.
                Return "(NationalityCode Value)"
            End If

            ' Returns Nothing when no lookup object is set; the _Visible check below treats that
            ' like an empty string.
            Return Me.PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "NationalityCode".
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Nationality visibility: hook first, then hidden in edit mode when the code is Nothing or
    ''' empty.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' String comparison with "" covers both Nothing and an empty code.
                        If Me.PupilID_NationalityCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide EthnicGroup "
    ''' <summary>
    ''' Ethnic group held as a nullable Guid from tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid parsed from a literal instead of reading the
                ' record.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when the lookup object is missing or its value is unset.
            Return Me.PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "EthnicGroup".
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Ethnic group visibility follows the same hook-then-mode rule as the other nullable fields.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' Hidden in edit mode only when the Guid? has no value; any Guid that is
                        ' present keeps it visible.
                        If Me.PupilID_EthnicGroup Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide DOB "
    ''' <summary>
    ''' Date of birth as a nullable date from tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB() As Date?
        Get
            ' Design mode returns a fixed date so the formatted and visible properties also have
            ' something to show.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' No value when the lookup object is Nothing.
            Return Me.PupilID_PupilLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date of birth, using the same format and culture rule as the question
    ''' date.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted() As String
        Get
            Dim _ValueAsString As String = ""
            ' The hook key is "PupilID_DOB"; a True result bypasses the built-in format.
            If UserGetFormattedValue("PupilID_DOB", _ValueAsString) = False Then
                If Me.PupilID_DOB.HasValue Then
                    ' Formatting uses the UI culture of the current thread, so the month
                    ' abbreviation changes with the UI language.
                    _ValueAsString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_DOB)
                End If
            End If
            Return _ValueAsString
        End Get
    End Property

    ''' <summary>
    ''' Both the language key and the English default are "DOB".
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_DOB", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Date of birth visibility: hook first, then hidden in edit mode when no date is stored.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' The check is on the nullable value itself, not on the formatted text, so
                        ' a hook-supplied format does not affect visibility.
                        If Me.PupilID_DOB Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Gender "
    ''' <summary>
    ''' Gender held as a nullable Guid from tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed Guid literal returned in design mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when the lookup object or its value is missing.
            Return Me.PupilID_PupilLK?.Gender
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key and default are both "Gender".
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Gender", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Gender visibility: hook first, then hidden in edit mode when no Guid is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Gender_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' Any present Guid, whatever it is, counts as a value here.
                        If Me.PupilID_Gender Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide FirstName "
    ''' <summary>
    ''' From here the attributes name tblContact instead of tblPupil, yet the values are still read
    ''' from PupilID_PupilLK; the first name allows 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Descriptive text returned in design mode.
                Return "(FirstName Value)"
            End If

            ' Same lookup object as the tblPupil fields above.
            Return Me.PupilID_PupilLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "FirstName".
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_FirstName", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' First name visibility: hook first, then hidden in edit mode when empty or Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        ' = "" is also true for Nothing in Visual Basic.
                        If Me.PupilID_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide AddressLine1 "
    ''' <summary>
    ''' First address line, MaxLength 50 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode text in place of a real address.
                Return "(AddressLine1 Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "AddressLine1".
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_AddressLine1", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' In edit mode an empty first address line is hidden unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide AddressLine2 "
    ''' <summary>
    ''' Second address line, MaxLength 50, read like the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "AddressLine2".
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_AddressLine2", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' An empty second address line is hidden in edit mode, independently of the first line's
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Town "
    ''' <summary>
    ''' Town, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key and default are both "Town".
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Town", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Town visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide County "
    ''' <summary>
    ''' County, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.County
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key and default are both "County".
    ''' </summary>
    Public ReadOnly Property PupilID_County_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_County", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' County visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide PostCode "
    ''' <summary>
    ''' Post code, MaxLength 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "PostCode".
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_PostCode", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Post code visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide CountryCode "
    ''' <summary>
    ''' Country code, MaxLength 3, the same length as the nationality code.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.CountryCode
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "CountryCode".
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_CountryCode", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Country code visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_CountryCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Email "
    ''' <summary>
    ''' Email address string, MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key and default are both "Email".
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Email", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Email visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide Mobile1 "
    ''' <summary>
    ''' First mobile number as a string, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "Mobile1".
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Mobile1", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Mobile visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide LandLine1 "
    ''' <summary>
    ''' First land line number as a string, MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            ' Nothing when there is no lookup object.
            Return Me.PupilID_PupilLK?.LandLine1
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "LandLine1".
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_LandLine1", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Land line visibility: hook first, then hidden in edit mode when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_LandLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide ZendevioContactID "
    ''' <summary>
    ''' Contact identifier held as a nullable Guid from tblContact.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed Guid literal returned in design mode, as for the other Guid fields.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when the lookup object or its value is missing.
            Return Me.PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_ZendevioContactID", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode only when the Guid? has no value, unless the hook decides first.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                        If Me.PupilID_ZendevioContactID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: Schoolwide BlockAllCommunication "
    ''' <summary>
    ''' Boolean flag from tblContact, read and returned like the two share flags.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode gets a fixed False.
                Return False
            End If

            ' The nullable result of ?. is returned as the property's Boolean.
            Return Me.PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Fallback language key is "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_BlockAllCommunication", _Label) = False Then
                _Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision this flag is shown in every view mode; the edit-mode branch is empty,
    ''' so the value is never consulted.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties: PupilID_Archive"
    ''' <summary>
    ''' Label for the archive field, which has only a label and a visibility property here.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label() As String
        Get
            Dim _Label As String = ""
            If UserGetLabelDsc("PupilID_Archive", _Label) = False Then
                ' Language key and English default are both "Archive".
                _Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the archive field: Hide and Show from the hook are honoured, Notspecified
    ''' always shows it, and any other result hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    Else
                    End If
                    ' Reached for Notspecified in every view mode, since neither branch of the If
                    ' above contains statements.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
