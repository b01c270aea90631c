Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each field below has the same parts: a value read from ProgressedFrom_GroupMemberLK, then
    ''' _Label and _Visible, and for dates and the rate a _Formatted text. Each part first asks a
    ''' user-code hook and falls back to the default only when the hook returns False.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent As Date?
        Get
            ' Design mode returns a fixed date without touching the lookup. The designer gets a
            ' value to bind and format, and the field stays visible in read-only design views.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The ?. operator yields Nothing when ProgressedFrom_GroupMemberLK is Nothing. Every
            ' nullable field here is then empty rather than throwing when there is no
            ' progressed-from member.
            Return ProgressedFrom_GroupMemberLK?.InviteAuditionSent
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Formatted As String
        Get
            Dim lsValue As String = ""
            ' A user override wins. When UserGetFormattedValue returns True, lsValue already holds
            ' its text and the default formatting below is skipped.
            If UserGetFormattedValue(NameOf(ProgressedFrom_InviteAuditionSent), lsValue) = False Then
                ' Without a value the text stays empty instead of formatting a null date.
                If ProgressedFrom_InviteAuditionSent.HasValue Then
                    ' The dd-MMM-yy pattern with the UI culture gives a two-digit day, that
                    ' culture's abbreviated month name and a two-digit year. Under an English UI
                    ' culture this looks like 05-Mar-24, and the month text changes with the UI
                    ' language.
                    lsValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_InviteAuditionSent)
                End If
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Label As String
        Get
            Dim lsValue As String = ""
            ' NameOf keeps the override key in step with the property name if it is renamed. A
            ' False return means no user label was supplied.
            If UserGetLabelDsc(NameOf(ProgressedFrom_InviteAuditionSent), lsValue) = False Then
                ' The translation key is the bare column name without the ProgressedFrom_ prefix.
                ' This label shares its text with any other field translated under the same key,
                ' and the second argument is the text used when no translation exists.
                lsValue = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Visible As Boolean
        Get
            ' Forced results override everything. By_ViewMode shows the field in every mode except
            ' read-only, where an empty value is hidden.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_InviteAuditionSent))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an empty date would only show a blank, so it is
                            ' hidden. Other view modes show it even when empty.
                            If ProgressedFrom_InviteAuditionSent Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any result other than the three handled above hides the field. A new
                    ' CheckVisibilityEnum member is therefore hidden here until a case is added.
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant As Guid?
        Get
            ' Design mode returns a fixed Guid without touching the lookup. The value is never
            ' Nothing there, so the field stays visible in read-only design views.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.InviteAuditionApplicant
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_InviteAuditionApplicant), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_InviteAuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_InviteAuditionApplicant Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_GroupMemberLK?.AuditionApprovedDate
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Formatted As String
        Get
            Dim lsValue As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_AuditionApprovedDate), lsValue) = False Then
                If ProgressedFrom_AuditionApprovedDate.HasValue Then
                    lsValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_AuditionApprovedDate)
                End If
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AuditionApprovedDate), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AuditionApprovedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_AuditionApprovedDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags is read through the same lookup as the date and Guid fields. Unlike them it is a
    ''' string, so its read-only visibility check compares with "" instead of testing for Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Tags As String
        Get
            ' Design mode returns placeholder text. It is non-empty, so the read-only visibility
            ' rule keeps the field shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return ProgressedFrom_GroupMemberLK?.Tags
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Tags_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Tags), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A Nothing string compares equal to "" here. Read-only mode hides
                            ' Tags both when the text is blank and when no progressed-from member
                            ' exists.
                            If ProgressedFrom_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AcademicYear), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_AcademicYear Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property ProgressedFrom_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ProgressedFrom_GroupMemberLK?.OfferDate
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_OfferDate_Formatted As String
        Get
            Dim lsValue As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_OfferDate), lsValue) = False Then
                If ProgressedFrom_OfferDate.HasValue Then
                    lsValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_OfferDate)
                End If
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_OfferDate_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_OfferDate), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_OfferDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The six term invoice line fields all follow this pattern and each is nullable on its own.
    ''' Any subset of terms may be empty, and each empty one is hidden separately in read-only mode.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term1InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term1InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term1InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term1InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term2InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term2InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term2InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term2InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term3InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term3InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term3InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term3InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term4InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term4InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term4InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term4InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term5InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term5InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term5InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term5InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_Term6InvoiceLineID), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Term6InvoiceLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_Term6InvoiceLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This field and ServiceType are tagged with tblGroup rather than tblGroupMember. Both still
    ''' read through ProgressedFrom_GroupMemberLK like every other field here.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GroupDsc Value)"
            Return ProgressedFrom_GroupMemberLK?.GroupDsc
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GroupDsc_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_GroupDsc), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_GroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In Visual Basic a Nothing string compares equal to "". In read-only
                            ' mode the group is therefore hidden both when its description is
                            ' blank and when there is no lookup at all.
                            If ProgressedFrom_GroupDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the only Guid field here with no nullable form. Its read-only visibility rule
    ''' differs below for that reason.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property ProgressedFrom_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ServiceType is a non-nullable Guid, so a missing lookup becomes Guid.Empty instead
            ' of Nothing. Callers cannot use this value alone to tell "no progressed-from record"
            ' from an empty service type.
            Return If(ProgressedFrom_GroupMemberLK?.ServiceType, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceType_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ServiceType), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Unlike every other field here, read-only mode never hides this one.
                            ' The value can never be Nothing, so there is no empty case to test,
                            ' and the field always shows when visibility is left to the view mode.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is nullable while VATRate below is not. A missing code hides in read-only mode,
    ''' whereas the rate still reads as zero.
    ''' </summary>
    <VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property ProgressedFrom_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator returns Nothing when there is no progressed-from member, which the
            ' read-only visibility check below treats as empty.
            Return ProgressedFrom_GroupMemberLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATCode_Label As String
        Get
            Dim lsValue As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_VATCode), lsValue) = False Then
                lsValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return lsValue
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Force_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.By_ViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ProgressedFrom_VATCode Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblGroupMember", "VATRate")>
    Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            ' Design mode returns a fixed non-zero rate, so the designer has a visible number to
            ' format.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from the lookup reads as a rate of zero. An absent record and a genuine
            ' zero rate therefore look the same here and in the formatted text.
            Return If(ProgressedFrom_GroupMemberLK?.VATRate, 0.0F)
        End Get
    End Property
    ''' <summary>
    ''' No HasValue guard is needed because the rate is never Nothing. A missing record formats as
    ''' "0", not as an empty string like the dates.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim lsValue As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_VATRate), lsValue) = False Then
                ' No format provider is passed, so this follows the thread's current culture, not
                ' the UI culture the date fields use. For example, 17.5 shows as "17,5" under a
                ' comma-decimal culture. Default Single formatting also drops trailing zeros, so
                ' 20.0 shows as "20".
                lsValue = String.Format("{0}", ProgressedFrom_VATRate)
            End If
            Return lsValue
        End Get
    End Property

End Class
