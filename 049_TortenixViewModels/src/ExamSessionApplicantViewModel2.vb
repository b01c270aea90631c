' Exposes fields of the pupil record held in PupilID_PupilLK as read-only properties that a view
' can bind to, with several properties per field. The value getter returns a fixed sample in
' design mode. Otherwise it reads the lookup once and returns Nothing (0 or False for value types)
' when the lookup is absent. Each label property asks UserGetLabelDsc first and falls back to
' GetTextString with a key and English default text. Each visibility property lets
' UserCodeCheckVisibility force the answer. Its Default case shows the field outside View mode,
' and in View mode usually only when the value is set. Formatted properties let
' UserGetFormattedValue override the text, and otherwise decode single-letter codes or format
' dates with the current UI culture.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.DataProxyLib
Imports Tortenix.DataProxy
Imports Ensemble.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core
Imports System.Linq.Expressions
Imports System.Reflection.Emit
Imports System.Threading

Partial Public Class ExamSessionApplicantViewModel
    Inherits Tortenix.ViewModels.PupilActivityViewModel


    ''' <summary>
    ''' An explicit True or False from UserCodeCheckVisibility wins. Default shows the field in any
    ''' mode but View, and in View only when a value exists. Any other result leaves the Select
    ''' without a Return, so the getter gives False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' The test is Is Nothing, so Disability8 is a reference or nullable type; when
                    ' it is unset, or the lookup is absent, the field is hidden in View mode.
                    If PupilID_Disability8 Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs the property with the tblPupil column SchoolYearOffset. The value is a
    ''' plain Integer, so an absent lookup gives 0, not Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the Default visibility check still shows
            ' the field when the designer is in View mode.
            If Bootstrapper.isDesignMode Then Return 1
            ' The lookup is read once into LK, so the null test and the field read use the same
            ' object.
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return 0
            Return LK.SchoolYearOffset
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to fill Label. Only when it returns False does
    ''' GetTextString resolve the "SchoolYearOffset" key, with "School Year Offset" as the fallback
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", Label) Then _
                Label = GetTextString("SchoolYearOffset", "School Year Offset")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' For an Integer, Nothing compares as 0. In View mode an offset of 0 hides the
                    ' field, while -1 or 2 shows it. A missing lookup also yields 0 and hides it.
                    If PupilID_SchoolYearOffset = Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column has a one-character limit, which matches the single-letter codes decoded by
    ''' PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", maxlength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns "N", which the Formatted property renders as "No".
            If Bootstrapper.isDesignMode Then Return "N"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.BeenInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim html = ""
            ' When UserGetFormattedValue returns True, the getter returns html as that call left
            ' it, and the built-in code mapping is skipped.
            If Not UserGetFormattedValue("PupilID_BeenInCare", html) Then
                If PupilID_BeenInCare Is Nothing Then
                    html = ""
                Else
                    ' Codes match only as listed. For example, "Y" gives "Yes", while an unlisted
                    ' code such as "X" gives "", the same as Nothing.
                    Select Case PupilID_BeenInCare
                        Case "N" : html = "No"
                        Case "P" : html = "Prefer no to say"
                        Case "Y" : html = "Yes"
                        Case Else : html = ""
                    End Select
                End If
            End If
            Return html
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", Label) Then _
                Label = GetTextString("BeenInCare", "Been In Care")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' The VB = operator on strings treats Nothing as equal to "". A missing lookup
                    ' and an empty code both hide the field in View mode.
                    If PupilID_BeenInCare = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The free-text column is limited to 50 characters. The value passes through from the lookup
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", maxlength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode returns literal text that names the column, so the bound control shows
            ' readable text in the designer.
            If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.TimeInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", Label) Then _
                Label = GetTextString("TimeInCare", "Time In Care")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' As with BeenInCare, a Nothing or empty value hides the field in View mode,
                    ' and any non-empty text shows it.
                    If PupilID_TimeInCare = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flag is a plain Boolean, so it always has a value to show, and its visibility below
    ''' never checks it.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Return Nothing from a Boolean getter yields False. The missing-lookup path also
            ' yields False, so an absent record looks the same as a stored False.
            If Bootstrapper.isDesignMode Then Return Nothing ' Default to False
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.YoungCarer
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", Label) Then _
                Label = GetTextString("YoungCarer", "Young Carer")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Default returns True both in View mode and in every other mode. Only an explicit False from
    ''' UserCodeCheckVisibility hides this field.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable Guid from the lookup. A missing lookup returns Nothing, which the
    ''' visibility check treats as unset.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode parses a fixed Guid literal. Wrapped in Guid? it is never Nothing, so
            ' the field stays visible in the designer.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact1ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", Label) Then _
                Label = GetTextString("Contact1ID", "Contact 1ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' In View mode the field is hidden when the lookup is absent or Contact1ID
                    ' holds no value.
                    If PupilID_Contact1ID Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works the same way as Contact1ID, but reads the lookup's Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", Label) Then _
                Label = GetTextString("Contact2ID", "Contact 2ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' The Guid? is Nothing when either the lookup or the stored id is missing,
                    ' which hides the field in View mode.
                    If PupilID_Contact2ID Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The relationship type is also held as a nullable Guid and follows the same null handling as
    ''' the contact ids.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", Label) Then _
                Label = GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' In View mode the field is shown only when a relationship type is stored.
                    If PupilID_Contact1RelationshipType Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Contact1RelationshipType for the second contact.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", Label) Then _
                Label = GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    If PupilID_Contact2RelationshipType Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 250 characters. The text comes straight from the lookup.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", maxlength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", Label) Then _
                Label = GetTextString("EducationEstablishment", "Education Establishment")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' An empty or missing establishment hides the field in View mode.
                    If PupilID_EducationEstablishment = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable date, so a missing lookup or unset date returns Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' Design mode returns a fixed date parsed by CDate, so the Formatted property has a
            ' value to render in the designer.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.ContactShareInfoQuestionDate
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim html = ""
            If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", html) Then
                ' html is built only when a date exists, otherwise it stays "". String.Format
                ' unboxes the Date? to its Date, so the dd-MMM-yy pattern applies. The month
                ' abbreviation comes from the current UI culture: 1 January 2000 under an English
                ' culture gives "01-Jan-00".
                If PupilID_ContactShareInfoQuestionDate IsNot Nothing Then _
                    html = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
            End If
            Return html
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", Label) Then _
                Label = GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' A missing date hides the field in View mode. Any date shows it.
                    If PupilID_ContactShareInfoQuestionDate Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag like YoungCarer: a design-mode or missing-lookup result is False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing ' Default to False
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact1ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", Label) Then _
                Label = GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both paths of the Default case return True, so the flag is shown in every
                    ' mode unless UserCodeCheckVisibility returns False.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same handling as Contact1ShareInfoAllowed, for the second contact's flag.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing ' Default to False
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Contact2ShareInfoAllowed
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", Label) Then _
                Label = GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' As above, Default always shows the flag, whatever the view mode.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The code column is limited to three characters. It is returned as stored, without decoding
    ''' into a name.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", maxlength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.NationalityCode
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_NationalityCode", Label) Then _
                Label = GetTextString("NationalityCode", "Nationality Code")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' An empty or missing code hides the field in View mode.
                    If PupilID_NationalityCode = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ethnic group is held as a nullable Guid. Nothing means either no lookup or no stored
    ''' group.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_EthnicGroup", Label) Then _
                Label = GetTextString("EthnicGroup", "Ethnic Group")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    If PupilID_EthnicGroup Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The date of birth is a nullable date from the lookup, with the same design-mode date as
    ''' ContactShareInfoQuestionDate.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.DOB
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim html = ""
            If Not UserGetFormattedValue("PupilID_DOB", html) Then
                ' Formatting uses the same two-digit-year pattern. A birth date of 5 March 2010
                ' becomes "05-Mar-10" under an English culture, and no date leaves "".
                If PupilID_DOB IsNot Nothing Then _
                    html = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
            End If
            Return html
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_DOB", Label) Then _
                Label = GetTextString("DOB", "DOB")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' In View mode the field is hidden when no date of birth is stored.
                    If PupilID_DOB Is Nothing Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-letter code. Design mode returns "F", which PupilID_Gender_Formatted renders as
    ''' "Female".
    ''' </summary>
    <VSEditor("tblPupil", "Gender", maxlength:=1)>
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Bootstrapper.isDesignMode Then Return "F"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Formatted As String
        Get
            Dim html = ""
            If Not UserGetFormattedValue("PupilID_Gender", html) Then
                If PupilID_Gender Is Nothing Then
                    html = ""
                Else
                    ' Only the four listed letters are decoded. For example, "M" gives "Male", and
                    ' any other letter gives "".
                    Select Case PupilID_Gender
                        Case "F" : html = "Female"
                        Case "M" : html = "Male"
                        Case "R" : html = "Rather no say"
                        Case "T" : html = "Trans Gender"
                        Case Else : html = ""
                    End Select
                End If
            End If
            Return html
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_Gender", Label) Then _
                Label = GetTextString("Gender", "Gender")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' A Nothing or empty code hides the field in View mode, because the VB =
                    ' operator treats both as "".
                    If PupilID_Gender = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact rather than tblPupil. The value is still read from the same
    ''' PupilID_PupilLK lookup, so that object carries contact columns alongside pupil ones.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.FirstName
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_FirstName", Label) Then _
                Label = GetTextString("FirstName", "First Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' An empty or missing first name hides the field in View mode.
                    If PupilID_FirstName = "" Then Return False Else Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another tblContact column, limited to 50 characters and read from the same lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", maxlength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim LK = PupilID_PupilLK : If LK Is Nothing Then Return Nothing
            Return LK.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim Label = ""
            If Not UserGetLabelDsc("PupilID_AddressLine1", Label) Then _
                Label = GetTextString("AddressLine1", "Address Line 1")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If MyBase.ViewMode <> TortenixCoreEnums.ViewModeEnum.View Then Return True
                    ' As with the other text fields, the address line is shown in View mode only
                    ' when it is non-empty.
                    If PupilID_AddressLine1 = "" Then Return False Else Return True
            End Select
        End Get
    End Property


End Class
