' Exposes read-only display properties for the pupil linked to this applicant, all read from
' PupilID_PupilLK. Each field follows the same pattern. A value getter returns a fixed placeholder
' when Bootstrapper.IsDesignMode is set, and otherwise reads through PupilID_PupilLK with null
' propagation. A _Label getter lets UserGetLabelDsc supply an override before falling back to a
' language-string lookup. A _Visible getter lets UserCodeCheckVisibility force the field hidden or
' shown before applying a ViewMode rule, and date fields add a _Formatted getter that gives
' UserGetFormattedValue first say. In View mode, non-Boolean fields are hidden when their value is
' empty or Nothing, while any other ViewMode shows them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "LinkedTable - PupilID_PupilLK"
    ''' <summary>
    ''' The View-mode test compares PupilID_TimeInCare, a string property of this class, with "". In
    ''' VB a Nothing string equals "", so both an empty value and a missing pupil link hide the
    ''' field.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            ' The user-code hook is consulted first, and its AlwaysHide or AlwaysShow answer wins
            ' over any ViewMode rule. If it returns a value matched by none of these three cases,
            ' no Return runs and the getter yields False, the Boolean default.
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    ' Only View mode depends on the data. Case Else shows the field whatever its
                    ' value, so in any other ViewMode an empty value is still displayed.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The comparison is exact, so a value of "   " (spaces only) is not
                            ' equal to "" and keeps the field visible.
                            If PupilID_TimeInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the YoungCarer column of tblPupil. The getter
    ''' itself only reads.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode returns before PupilID_PupilLK is touched, so a designer surface gets a
            ' fixed False without any pupil being loaded.
            If Bootstrapper.IsDesignMode Then Return False
            ' ?. turns a missing PupilID_PupilLK into Nothing. New Boolean is False and is handed
            ' to IfNull as the fallback, so the property stays a plain Boolean rather than
            ' Boolean?.
            Return IfNull(PupilID_PupilLK?.YoungCarer, New Boolean)
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to fill strResult. Only when it returns False is the
    ''' language lookup used.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim strResult As String = ""
            ' The override is looked up under the prefixed property name, while the language
            ' fallback uses the bare column name "YoungCarer" as its key. The second argument is
            ' the default text.
            If Not UserGetLabelDsc("PupilID_YoungCarer", strResult) Then strResult = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True because a Boolean has no empty state to test. Only a
    ''' user-code AlwaysHide can hide this field.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is read from the Contact1ID member of the linked pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode returns a constructed Guid rather than Nothing, so
            ' PupilID_Contact1ID_Visible shows the field in View mode at design time.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing when PupilID_PupilLK is Nothing, which the _Visible getter
            ' below treats as an empty value.
            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim strResult As String = ""
            ' The key "Contact1ID" is used only when UserGetLabelDsc supplies nothing for
            ' "PupilID_Contact1ID".
            If Not UserGetLabelDsc("PupilID_Contact1ID", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' This reads the value property, so it sees the same design-time
                            ' placeholder and null-propagated result as the binding does. Any
                            ' Nothing result hides the field in View mode.
                            If PupilID_Contact1ID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This mirrors PupilID_Contact1ID for the Contact2ID column, with the same design-time and
    ''' Nothing behaviour.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' Nothing here whenever PupilID_PupilLK is Nothing, independent of the first contact's
            ' value.
            Return PupilID_PupilLK?.Contact2ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode, the second contact is hidden or shown on its own value
                            ' alone. Contact 1 being present does not affect it.
                            If PupilID_Contact2ID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This Guid? property follows the same read pattern as the contact IDs, for the
    ''' Contact1RelationshipType column.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' The relationship type is returned as read, with no check that Contact1ID is also
            ' set.
            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the relationship type is hidden only when it is
                            ' Nothing, even if Contact 1 itself is shown.
                            If PupilID_Contact1RelationshipType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' The same lookup as Contact1RelationshipType, but for the second contact.
            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A Nothing relationship type hides this field in View mode,
                            ' independent of PupilID_Contact2ID_Visible.
                            If PupilID_Contact2RelationshipType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength 250 for the column. This getter neither trims nor checks the
    ''' length of what it returns.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' The design-time placeholder is a non-empty string, so the View-mode check below
            ' shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            ' This yields Nothing when there is no linked pupil. The _Visible getter treats that
            ' the same as "".
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", strResult) Then strResult = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Both Nothing and "" hide the field in View mode, for example when
                            ' the pupil record has no establishment recorded.
                            If PupilID_EducationEstablishment = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' CDate parses this literal under the current culture's date rules to produce the
            ' sample date shown in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The Date? result is Nothing either when no pupil is linked or when the pupil's date
            ' is absent.
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' A formatted value from UserGetFormattedValue takes priority. The built-in formatting
            ' runs only when that call returns False.
            If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strResult) Then
                ' The "dd-MMM-yy" pattern is applied with CurrentUICulture, so month names follow
                ' the UI language. For example, 7 March 2021 becomes "07-Mar-21" under an English
                ' UI culture. A Nothing date leaves strResult as "".
                If PupilID_ContactShareInfoQuestionDate IsNot Nothing Then strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strResult) Then strResult = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Visibility tests the raw date, not the _Formatted text. A formatter
                            ' override that returns "" therefore does not hide the field.
                            If PupilID_ContactShareInfoQuestionDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with YoungCarer, a missing pupil link reads as False, because New Boolean is the
            ' fallback.
            Return IfNull(PupilID_PupilLK?.Contact1ShareInfoAllowed, New Boolean)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Both branches show the field, so a False permission stays visible in
                            ' View mode. Only user code can hide it.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' This is the Contact2 counterpart of Contact1ShareInfoAllowed, also falling back to
            ' False when no pupil is linked.
            Return IfNull(PupilID_PupilLK?.Contact2ShareInfoAllowed, New Boolean)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strResult) Then strResult = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Both ViewMode branches return True, so this checkbox-style value is
                            ' never hidden by the default rule.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 3 for NationalityCode. This getter passes the stored text
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_NationalityCode", strResult) Then strResult = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and "" both hide the code in View mode, while a code such as
                            ' "GBR" keeps it visible.
                            If PupilID_NationalityCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' A Guid? that yields Nothing whenever PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", strResult) Then strResult = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The raw Guid? is tested, so any non-Nothing value, including the
                            ' design-time placeholder, shows the field in View mode.
                            If PupilID_EthnicGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            ' Design mode returns the same fixed sample date as ContactShareInfoQuestionDate,
            ' parsed by CDate under the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.DOB
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue("PupilID_DOB", strResult) Then
                ' This is the same two-step path as the other date field: an override first, then
                ' "dd-MMM-yy" under CurrentUICulture. A date of birth of 15 August 2010 shows as
                ' "15-Aug-10" in an English UI culture.
                If PupilID_DOB IsNot Nothing Then strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_DOB", strResult) Then strResult = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing DOB hides the field in View mode, whatever _Formatted
                            ' would have returned.
                            If PupilID_DOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            ' A Guid? that yields Nothing both for a missing pupil link and when the linked record
            ' holds Nothing.
            Return PupilID_PupilLK?.Gender
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_Gender", strResult) Then strResult = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with the other Guid? fields, only Nothing hides the value in View
                            ' mode.
                            If PupilID_Gender Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil, yet the value is still read from the
    ''' same PupilID_PupilLK object as the fields above.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' This yields Nothing when there is no linked pupil. The attribute's MaxLength of 30
            ' is not enforced here.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_FirstName", strResult) Then strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty or Nothing first name hides the field in View mode. Other
                            ' modes show it regardless.
                            If PupilID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' The value is read directly from the linked record, with no trimming or joining with
            ' the other address lines.
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", strResult) Then strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Each address line decides its own View-mode visibility, so an empty
                            ' AddressLine1 can be hidden while AddressLine2 is still shown.
                            If PupilID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' This is the same null-propagated read as AddressLine1. A missing pupil link gives
            ' Nothing.
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("PupilID_AddressLine2", strResult) Then strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case CheckVisibilityEnum.AlwaysHide
                    Return False
                Case CheckVisibilityEnum.AlwaysShow
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing and "" hide this line in View mode, independently of
                            ' AddressLine1.
                            If PupilID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' The value is Nothing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.Town
        End Get
    End Property
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim strResult As String = ""
            ' A label override from UserGetLabelDsc wins. Otherwise the "Town" language entry is
            ' used, with "Town" as the default text.
            If Not UserGetLabelDsc("PupilID_Town", strResult) Then strResult = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strResult
        End Get
    End Property
#End Region


End Class
