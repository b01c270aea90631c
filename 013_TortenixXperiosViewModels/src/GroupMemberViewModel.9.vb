' Exposes read-only display properties for a group member, each backed by a field of one of two
' lookups: the applicant lookup (AuditionApplicant_AuditionApplicantLK) or the invite lookup
' (InviteAuditionApplicant_AuditionApplicantLK). Most fields come as a set: the raw value,
' sometimes a _Formatted string, a _Label resolved from user code or the language table, and a
' _Visible flag that combines a user-code override with the view mode and, for some fields, an
' emptiness test. In design mode every raw value returns a fixed sample instead of reading a
' lookup, and the formatted and visibility members then work from that sample. The async Ensure
' method loads the invite lookup's tables when that lookup exists and does not suppress its
' initial load. None of these members store state, so each call reads the lookup, the user-code
' hooks and the view mode again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ExtensionMethods
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Pro Properties"

#Region "LKAuditionApplicant"

#Region "AuditionApplicant_LeaveReasonInfo"

    ''' <summary>
    ''' Every field below follows the same visibility rule. User code can force Hide or Show. When
    ''' it returns Notspecified, grid view hides a field whose value is empty, and every other view
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            ' Any result other than the three cases handled here falls through to the final Return
            ' True, so the field stays visible.
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
                ' The user-code result is checked before the value, so Hide applies whatever the
                ' value or view mode is, and it applies in design mode too because this getter
                ' never tests Bootstrapper.IsDesignMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Grid is tested here. In New or any other view mode an empty value falls
                    ' out of the Select and still shows.
                    If ViewMode = xProTypeOfView.Grid Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' and a null value both count as empty and hide the column in grid view.
                        If AuditionApplicant_LeaveReasonInfo = "" Then
                            Return False
                        End If
                    End If
            End Select
            ' Reached for Notspecified in any non-grid view and for a non-empty value in grid
            ' view.
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_FinishDate"
    ''' <summary>
    ''' The attribute names tblAuditionApplicant and FinishDate as table and column, but the getter
    ''' itself reads the applicant lookup and never that table.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The string literal is converted implicitly to Date, so the designer shows a
                ' fixed sample and never reads the lookup.
                Return "01-Jan-2000"
            End If
            ' The null-conditional yields Nothing when no applicant lookup is attached. Formatted
            ' then returns "" and Visible hides the field in grid view.
            Return AuditionApplicant_AuditionApplicantLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Reads AuditionApplicant_FinishDate twice, once for the null test and once to format it. Each
    ''' read repeats the design-mode check and the lookup access.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
        Get
            Dim value As String = ""
            ' User code supplies the text by returning True. The default format runs only when it
            ' returns False, and a null date leaves the text as "".
            If Not Me.UserGetFormattedValue("AuditionApplicant_FinishDate", value) Then
                ' In the pattern, dd pads a one-digit day with a leading zero, MMM gives the
                ' culture's abbreviated month name and yy keeps the last two digits of the year.
                If AuditionApplicant_FinishDate IsNot Nothing Then
                    ' The month abbreviation comes from CurrentUICulture, while the money amounts
                    ' below use "{0:c}" with CurrentCulture. The two can differ when UI and
                    ' regional settings differ. The year keeps only two digits, so the design
                    ' sample shows as "01-Jan-00" under an English UI culture.
                    value = String.Format(System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Labels never depend on the value or on design mode. Only user code and the language table
    ''' decide them, so a label is available even when the lookup is absent.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
        Get
            Dim value As String = ""
            ' User code supplies the label by returning True. Otherwise the language string keyed
            ' "FinishDate" is used, with "Finish Date" passed as the fallback text.
            If Not Me.UserGetLabelDsc("AuditionApplicant_FinishDate", value) Then
                ' GetLanguageString takes the key first and the fallback text second. The key is
                ' the bare column name without the AuditionApplicant_ prefix, while user code is
                ' asked under the full property name.
                value = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
        Get
            ' The string passed to UserCodeCheckVisibility is the property's own name without the
            ' _Visible suffix. It is the same key that UserGetFormattedValue and UserGetLabelDsc
            ' receive for this field.
            Select Case UserCodeCheckVisibility("AuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' A date counts as empty only when it is Nothing. Any actual date, however
                        ' early, keeps the column visible in grid view.
                        If AuditionApplicant_FinishDate Is Nothing Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_ChangeRequestDate"
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "01-Jan-2000"
            End If
            ' Reads the same applicant lookup as FinishDate, so both dates return Nothing together
            ' whenever that lookup is absent.
            Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Each formatted property asks user code under its own name, so an override registered for
    ''' FinishDate does not change this text.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim value As String = ""
            ' User code can override the text here as well. The built-in format is the same as
            ' FinishDate.
            If Not Me.UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", value) Then
                If AuditionApplicant_ChangeRequestDate IsNot Nothing Then
                    value = String.Format(System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", value) Then
                ' With no translation and no user label, this returns "Change Request Date".
                value = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' The same date rule as FinishDate applies: only Nothing hides the column
                        ' in grid view, and any set date keeps it.
                        If AuditionApplicant_ChangeRequestDate Is Nothing Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_ChangeRequestInfo"
    ''' <summary>
    ''' MaxLength is passed to the editor metadata. The property has no setter, so this class never
    ''' checks the length itself.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The placeholder text makes the grid emptiness check false, so the designer shows
                ' every text column.
                Return "(ChangeRequestInfo Value)"
            End If
            ' The lookup's text is returned unchanged, with no trimming. A value made only of
            ' spaces is not "", so it keeps the column visible in grid view.
            Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", value) Then
                value = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' The text is compared whole with "", so its length up to the 1000 of the
                        ' attribute plays no part in visibility.
                        If AuditionApplicant_ChangeRequestInfo = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_Reason"
    ''' <summary>
    ''' MaxLength here is 10000, ten times the ChangeRequestInfo limit. As with that field, only the
    ''' editor metadata carries it.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Each text field's design sample follows the pattern of the column name in
                ' brackets followed by Value, here "(Reason Value)".
                Return "(Reason Value)"
            End If
            Return AuditionApplicant_AuditionApplicantLK?.Reason
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Reason_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Reason", value) Then
                ' Key and fallback are both "Reason", so without a translation the label is the
                ' bare column name.
                value = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' The same emptiness rule as the other text fields applies, so Nothing and
                        ' "" both hide Reason in grid view.
                        If AuditionApplicant_Reason = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_Experience"
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Experience As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Experience Value)"
            End If
            ' The same applicant lookup feeds Reason and Experience, so both are Nothing together
            ' whenever that lookup is absent.
            Return AuditionApplicant_AuditionApplicantLK?.Experience
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Experience_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Experience", value) Then
                ' Key and fallback are identical, as for Reason, so the untranslated label is just
                ' "Experience".
                value = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        If AuditionApplicant_Experience = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_VATCode"
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' VATCode is read from the applicant lookup like the text fields, through the
            ' null-conditional.
            Return AuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_VATCode", value) Then
                ' Key and fallback are both "VATCode". Unlike most labels, the fallback has no
                ' space inserted between words.
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every Notspecified path returns True, so this field shows in all views
                    ' unless user code hides it. The New and Grid branches only spell that out per
                    ' view.
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            ' Reached for every result other than Hide and Show, so VATCode has no emptiness test
            ' at all.
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_AuditionDsc"
    ''' <summary>
    ''' The attribute names tblAudition, not tblAuditionApplicant, yet the value still comes from
    ''' the applicant lookup.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_AuditionDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(AuditionDsc Value)"
            End If
            ' Reads the applicant lookup. The invite field InviteAuditionApplicant_Audition below
            ' reads the other lookup.
            Return AuditionApplicant_AuditionApplicantLK?.AuditionDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_AuditionDsc", value) Then
                ' The language key is "AuditionDsc", but the fallback text is "Audition", the same
                ' caption the invite Audition field uses.
                value = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' The usual text rule hides the description column in grid view when the
                        ' applicant lookup is absent or its AuditionDsc is Nothing or "".
                        If AuditionApplicant_AuditionDsc = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_ServiceType"
    ''' <summary>
    ''' ServiceType is attributed to tblAudition, while its description field below is attributed to
    ''' tblServiceType. Both read the applicant lookup.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AuditionApplicant_AuditionApplicantLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ServiceType", value) Then
                ' The untranslated label is "Service Type", which the ServiceTypeDsc label also
                ' falls back to.
                value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Like VATCode, ServiceType shows in every view unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_ServiceTypeDsc"
    ''' <summary>
    ''' MaxLength 100 matches the AuditionDsc limit and, as elsewhere, is carried only by the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' The description comes from the same applicant lookup as the ServiceType value, so
            ' both fields reflect one lookup instance.
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ServiceTypeDsc", value) Then
                ' The fallback text matches the AuditionApplicant_ServiceType label, so both
                ' columns read "Service Type" unless a translation or a user label separates them.
                value = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' The value and its description follow different grid rules. ServiceType
                        ' always shows, while ServiceTypeDsc hides when its text is empty.
                        If AuditionApplicant_ServiceTypeDsc = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_ServiceTypeCategory"
    ''' <summary>
    ''' The value is a Byte, so it covers 0 to 255. The design sample 1 lies within that range.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory As Byte
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Design mode returns category 1 as a sample value.
                Return 1
            End If
            Return AuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ServiceTypeCategory", value) Then
                ' With no translation and no user label, this returns "Service Type Category".
                value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Category has no emptiness test, so a category of 0 still shows in grid view unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_AcademicYear"
    ''' <summary>
    ''' AcademicYear is attributed to tblAudition and read from the applicant lookup, like
    ''' ServiceType.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property AuditionApplicant_AcademicYear As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return AuditionApplicant_AuditionApplicantLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AcademicYear_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_AcademicYear", value) Then
                ' With no translation and no user label, this returns "Academic Year".
                value = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Like the other Guid fields of the applicant lookup, AcademicYear shows in every view unless
    ''' user code returns Hide.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_FirstName"
    ''' <summary>
    ''' The attribute names tblContact with a 30-character editor limit, but the name is still read
    ''' through the applicant lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            End If
            ' Nothing when the applicant lookup is absent. The grid rule below then hides the
            ' column.
            Return AuditionApplicant_AuditionApplicantLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FirstName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_FirstName", value) Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' Each name is tested on its own. An applicant with a last name but no
                        ' first name shows LastName and hides FirstName in grid view.
                        If AuditionApplicant_FirstName = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_LastName"
    ''' <summary>
    ''' Same source table and 30-character editor limit as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            End If
            Return AuditionApplicant_AuditionApplicantLK?.LastName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LastName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_LastName", value) Then
                ' With no translation and no user label, this returns "Last Name".
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        If AuditionApplicant_LastName = "" Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_BlockAllCommunication"
    ''' <summary>
    ''' A Boolean with no emptiness test, so False counts as a value like any other.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design sample is False, and the Visible rule below ignores it because this
                ' field is never tested for emptiness.
                Return False
            End If
            Return AuditionApplicant_AuditionApplicantLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", value) Then
                value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Every Notspecified path returns True here as well, so a False flag still shows in grid view.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_TransValue"
    ''' <summary>
    ''' The table argument is empty here, while the other fields name their source table.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' A non-zero sample keeps the grid rule from hiding this column in the designer.
                Return 1.0
            End If
            Return AuditionApplicant_AuditionApplicantLK?.TransValue
        End Get
    End Property

    ''' <summary>
    ''' TransValue is not nullable, so there is no null test as on the date fields. Without a user
    ''' override, every call yields a currency string.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_TransValue", value) Then
                ' With no provider, "{0:c}" formats with CurrentCulture, so 1234.5 under en-US
                ' gives "$1,234.50". Zero still becomes a currency string such as "$0.00"; only
                ' the grid rule hides it.
                value = String.Format("{0:c}", AuditionApplicant_TransValue)
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The untranslated label is "Trans Value", with the space added to the column name.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_TransValue", value) Then
                value = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' A zero amount counts as empty for grid visibility, the same way a blank
                        ' text field does.
                        If AuditionApplicant_TransValue = 0.0 Then
                            ' For example 0.00 hides the column in grid view, while 0.01 or a
                            ' negative amount such as -5 keeps it visible.
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "AuditionApplicant_PaidValue"
    ''' <summary>
    ''' Like TransValue, the attribute gives an empty table argument with the PaidValue column.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Same non-zero design sample as TransValue, so the column stays visible in the
                ' designer.
                Return 1.0
            End If
            Return AuditionApplicant_AuditionApplicantLK?.PaidValue
        End Get
    End Property

    ''' <summary>
    ''' A user override for TransValue does not affect this property, because user code is asked
    ''' under AuditionApplicant_PaidValue.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted As String
        Get
            Dim value As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_PaidValue", value) Then
                ' Formatting follows the same CurrentCulture rule as TransValue, so both amounts
                ' always use one currency format.
                value = String.Format("{0:c}", AuditionApplicant_PaidValue)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PaidValue_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_PaidValue", value) Then
                value = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Paid and trans amounts are tested separately. A row with a trans value of 50 and nothing
    ''' paid shows TransValue but hides PaidValue in grid view.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        If AuditionApplicant_PaidValue = 0.0 Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#End Region

#End Region

#Region "LKRooms"

    ''' <summary>
    ''' Loads the invite lookup's tables only when the lookup exists and its initial load is not
    ''' suppressed. Otherwise the method completes without doing anything. Nothing here records that
    ''' a load has happened, so every call with an unsuppressed lookup loads again.
    ''' </summary>
    Public Async Function EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task
        ' Reading the property once means the null check and the load both act on the same
        ' instance.
        Dim vm As LKAuditionApplicantViewModel = Me.InviteAuditionApplicant_AuditionApplicantLK

        ' AndAlso skips reading Suppress_InitialDataLoad when vm is Nothing.
        If vm IsNot Nothing AndAlso Not vm.Suppress_InitialDataLoad Then
            ' Awaiting the call lets an exception from LoadLookuptablesAsync reach this method's
            ' caller through the returned task. The applicant lookup used by the
            ' AuditionApplicant_ fields is never loaded by this method.
            Await vm.LoadLookuptablesAsync()
        End If
    End Function

#Region "InviteAuditionApplicant_Audition"
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property InviteAuditionApplicant_Audition As Guid
        Get
            ' Unlike the other lookup-backed members, this getter wraps the read in If(...,
            ' Guid.Empty), so an absent invite lookup yields Guid.Empty and not Nothing.
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This reads the invite lookup, not the applicant lookup used above. Until that lookup
            ' is set, the value comes back as Nothing.
            Return If(InviteAuditionApplicant_AuditionApplicantLK?.Audition, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_Audition_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("InviteAuditionApplicant_Audition", value) Then
                ' User code is asked under InviteAuditionApplicant_Audition, so a user label set
                ' for AuditionApplicant_AuditionDsc leaves this one unchanged.
                value = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test applies, so Guid.Empty from an absent invite lookup still shows in every
    ''' view unless user code hides it.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.[New] Then
                        Return True
                    ElseIf ViewMode = xProTypeOfView.Grid Then
                        Return True
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "InviteAuditionApplicant_PupilID"
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property InviteAuditionApplicant_PupilID As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Design mode returns an empty Guid rather than Nothing, so the grid rule below
                ' keeps this column visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' There is no Guid.Empty fallback here, unlike InviteAuditionApplicant_Audition, so
            ' the Guid? stays Nothing for the grid test below to see.
            Return InviteAuditionApplicant_AuditionApplicantLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property InviteAuditionApplicant_PupilID_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("InviteAuditionApplicant_PupilID", value) Then
                ' With no translation and no user label, this returns "Pupil ID".
                value = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = xProTypeOfView.Grid Then
                        ' Nothing here means either no invite lookup or no linked pupil. Both hide
                        ' the column in grid view.
                        If InviteAuditionApplicant_PupilID Is Nothing Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "InviteAuditionApplicant_Debtor"
    ''' <summary>
    ''' This region has only the value member, with no label, formatted or visibility member for
    ''' Debtor.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property InviteAuditionApplicant_Debtor As Guid?
        Get
            ' Debtor is a Guid? read from the invite lookup, the same way as PupilID.
            If (Bootstrapper.IsDesignMode) Then
                ' In design mode this returns an empty Guid, not Nothing, like PupilID above.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads the same invite lookup as PupilID, so it is Nothing whenever that lookup is
            ' absent.
            Return InviteAuditionApplicant_AuditionApplicantLK?.Debtor
        End Get
    End Property
#End Region

#End Region

End Class
