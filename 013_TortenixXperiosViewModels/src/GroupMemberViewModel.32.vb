' Exposes read-only display properties for the group member record that this member progressed
' from, and reads every value through the ProgressedFrom_GroupMemberLK lookup object. Most fields
' come as a group of properties: a value getter, a _Label getter, a _Visible getter, and for dates
' a _Formatted getter. The label, formatted and visibility getters first ask a user hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed by the full property
' name, and use the built-in rule only when the hook does not decide. Nothing is cached here, so
' each get recomputes from the lookup, ViewMode and the hooks. While Bootstrapper.IsDesignMode is
' True, value getters return fixed sample values and do not touch the lookup.
Imports Tortenix.Xperios.Client


Partial Public Class GroupMemberViewModel

#Region "ProgressedFrom_Reason - Visible - Generated"

    ''' <summary>
    ''' Decides whether the Reason field is shown. The hook result wins when it says Hide or Show;
    ''' only Notspecified falls through to the built-in rule based on ViewMode and the field's
    ''' value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Reason_Visible() As Boolean
        Get
            ' The hook is keyed by the full property name "ProgressedFrom_Reason", so a per-field
            ' override must use that exact string.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Default rule: in View mode an empty value hides the field, and in any other
                ' ViewMode the field is shown even when empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a Reason of Nothing
                        ' is hidden in View mode the same way an empty string is.
                        If Me.ProgressedFrom_Reason = "" Then
                            Return False
                        End If
                    End If

                    ' Reached for any ViewMode other than View, or in View mode when Reason has
                    ' text.
                    Return True
            End Select

            ' Only reached when the hook returns a value other than Hide, Show or Notspecified;
            ' such a value hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "ProgressedFrom_InviteAuditionSent - Visible - Generated"
    ''' <summary>
    ''' The attribute names table tblGroupMember and column InviteAuditionSent. The getter returns
    ''' Nullable(Of Date), so a missing lookup and an empty column both come back as Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent() As Nullable(Of Date)
        Get
            ' In design mode a fixed sample date is returned, so the lookup is never read and
            ' cannot be Nothing there.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' The ?. operator returns Nothing when ProgressedFrom_GroupMemberLK is Nothing;
            ' otherwise it returns the lookup's own nullable value unchanged.
            Return Me.ProgressedFrom_GroupMemberLK?.InviteAuditionSent
        End Get
    End Property

    ''' <summary>
    ''' Text for display: a user hook may supply it, otherwise the date is formatted with the UI
    ''' culture, and an empty string stands for no value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Formatted() As String
        Get
            Dim text As String = ""
            ' When the hook returns True, the getter returns text as it stands after the call and
            ' skips the default formatting entirely.
            If UserGetFormattedValue("ProgressedFrom_InviteAuditionSent", text) = False Then
                ' With no date the result stays "", so a missing value never yields a formatted
                ' placeholder.
                If ProgressedFrom_InviteAuditionSent.HasValue Then
                    ' "dd-MMM-yy" with CurrentUICulture gives a two-digit day, the culture's
                    ' abbreviated month name and a two-digit year; the design-mode value renders
                    ' as "01-Jan-00" under an English UI culture.
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_InviteAuditionSent)
                End If
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Label text: the hook keyed by the full property name is tried first, then the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Label() As String
        Get
            Dim text As String = ""
            ' The hook's result replaces the default only when it returns True; otherwise text is
            ' overwritten by the language lookup below.
            If UserGetLabelDsc("ProgressedFrom_InviteAuditionSent", text) = False Then
                ' The language key is the bare column name "InviteAuditionSent", not the
                ' ProgressedFrom_ name, with the English text as the second argument.
                text = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return text
        End Get
    End Property

    ''' <summary>
    ''' Same three-way hook decision as the other _Visible getters, but the empty test uses HasValue
    ''' because the value is a nullable date.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_InviteAuditionSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both when the lookup object is Nothing and when its
                        ' date is Nothing, so either case hides the field in View mode.
                        If Me.ProgressedFrom_InviteAuditionSent.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Only reached for a hook result outside the three handled members.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_InviteAuditionApplicant - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column InviteAuditionApplicant of tblGroupMember; Guid fields here have a
    ''' value, _Label and _Visible getter but no _Formatted getter.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant() As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed literal Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup object is Nothing or when its InviteAuditionApplicant has no
            ' value.
            Return Me.ProgressedFrom_GroupMemberLK?.InviteAuditionApplicant
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant_Label() As String
        Get
            Dim text As String = ""
            ' A True result from the hook keeps whatever the hook put in text; a False result
            ' falls back to the language table.
            If UserGetLabelDsc("ProgressedFrom_InviteAuditionApplicant", text) = False Then
                ' Language key "InviteAuditionApplicant", with the English text as the default.
                text = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InviteAuditionApplicant_Visible() As Boolean
        Get
            ' Hook keyed by "ProgressedFrom_InviteAuditionApplicant"; Hide and Show short-circuit
            ' the default rule.
            Select Case UserCodeCheckVisibility("ProgressedFrom_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a Guid without a value hides the field; in every other mode
                        ' the field stays visible.
                        If Me.ProgressedFrom_InviteAuditionApplicant.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Hides the field for any hook result that is not Hide, Show or Notspecified.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_AuditionApprovedDate - Visible - Generated"
    ''' <summary>
    ''' Nullable date column AuditionApprovedDate of tblGroupMember; follows the same value,
    ''' _Formatted, _Label and _Visible pattern as InviteAuditionSent.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate() As Nullable(Of Date)
        Get
            ' Design mode returns the fixed sample date rather than reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing if the lookup object is missing or its date is unset.
            Return Me.ProgressedFrom_GroupMemberLK?.AuditionApprovedDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Formatted() As String
        Get
            Dim text As String = ""
            ' A hook returning True supplies the display text; otherwise the default formatting
            ' below applies.
            If UserGetFormattedValue("ProgressedFrom_AuditionApprovedDate", text) = False Then
                ' An unset date leaves the text as "".
                If ProgressedFrom_AuditionApprovedDate.HasValue Then
                    ' Uses the same "dd-MMM-yy" pattern and UI culture as the other dates, so all
                    ' formatted dates in this class read alike.
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_AuditionApprovedDate)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Label() As String
        Get
            Dim text As String = ""
            ' On a False hook result, the label falls back to the language entry keyed
            ' "AuditionApprovedDate".
            If UserGetLabelDsc("ProgressedFrom_AuditionApprovedDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AuditionApprovedDate_Visible() As Boolean
        Get
            ' Hide and Show from the hook are final; Notspecified applies the View-mode empty
            ' check.
            Select Case UserCodeCheckVisibility("ProgressedFrom_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing approval date hides the field only in View mode.
                        If Me.ProgressedFrom_AuditionApprovedDate.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Reached only for an unhandled hook result.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Tags - Visible - Generated"
    ''' <summary>
    ''' String column Tags of tblGroupMember; the attribute also carries MaxLength 4000.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Tags() As String
        Get
            ' Design mode returns a literal placeholder string instead of the lookup value.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            ' Nothing when the lookup object is Nothing, which the _Visible check below treats as
            ' empty.
            Return Me.ProgressedFrom_GroupMemberLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Tags_Label() As String
        Get
            Dim text As String = ""
            ' Hook keyed by "ProgressedFrom_Tags"; the language key "Tags" is used only when the
            ' hook returns False.
            If UserGetLabelDsc("ProgressedFrom_Tags", text) = False Then
                text = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Tags_Visible() As Boolean
        Get
            ' Same hook-then-default decision as the other string fields.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Nothing = "" is True in VB, both a missing lookup and blank Tags
                        ' hide the field in View mode.
                        If Me.ProgressedFrom_Tags = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Unhandled hook values hide the field.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_AcademicYear - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column AcademicYear of tblGroupMember.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear() As Nullable(Of Guid)
        Get
            ' Design mode short-circuits to a parsed literal Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing if either the lookup or its AcademicYear is absent.
            Return Me.ProgressedFrom_GroupMemberLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcademicYear_Label() As String
        Get
            Dim text As String = ""
            ' The hook can replace the label; otherwise the language entry keyed "AcademicYear" is
            ' used.
            If UserGetLabelDsc("ProgressedFrom_AcademicYear", text) = False Then
                text = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible() As Boolean
        Get
            ' Notspecified from the hook leads to the View-mode HasValue test below.
            Select Case UserCodeCheckVisibility("ProgressedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Without a value, AcademicYear is hidden in View mode only.
                        If Me.ProgressedFrom_AcademicYear.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_OfferDate - Visible - Generated"
    ''' <summary>
    ''' Nullable date column OfferDate of tblGroupMember, with the same four-property pattern as the
    ''' other dates.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property ProgressedFrom_OfferDate() As Nullable(Of Date)
        Get
            ' Fixed sample date in design mode.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when the lookup object is Nothing or OfferDate is unset.
            Return Me.ProgressedFrom_GroupMemberLK?.OfferDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Formatted() As String
        Get
            Dim text As String = ""
            ' A hook result of True leaves text as set by the hook and skips the default
            ' formatting.
            If UserGetFormattedValue("ProgressedFrom_OfferDate", text) = False Then
                ' An unset OfferDate yields "".
                If ProgressedFrom_OfferDate.HasValue Then
                    ' Same "dd-MMM-yy" pattern with the current UI culture.
                    text = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_OfferDate)
                End If
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Label() As String
        Get
            Dim text As String = ""
            ' The language key "OfferDate" is used only when the hook returns False.
            If UserGetLabelDsc("ProgressedFrom_OfferDate", text) = False Then
                text = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_OfferDate_Visible() As Boolean
        Get
            ' Hook keyed by "ProgressedFrom_OfferDate".
            Select Case UserCodeCheckVisibility("ProgressedFrom_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing OfferDate hides the field in View mode; other modes still show
                        ' it.
                        If Me.ProgressedFrom_OfferDate.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term1InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term1InvoiceLineID; the Term1 to Term6 blocks below differ only in
    ''' column, key and label text.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID() As Nullable(Of Guid)
        Get
            ' Design mode returns a parsed literal Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing if the lookup or its Term1InvoiceLineID is absent.
            Return Me.ProgressedFrom_GroupMemberLK?.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            ' Falls back to language key "Term1InvoiceLineID" when the hook returns False.
            If UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible() As Boolean
        Get
            ' Hook keyed by "ProgressedFrom_Term1InvoiceLineID".
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when there is no invoice line Guid.
                        If Me.ProgressedFrom_Term1InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term2InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term2InvoiceLineID, same pattern as Term1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup object is Nothing or the column is unset.
            Return Me.ProgressedFrom_GroupMemberLK?.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            ' The hook first, then language key "Term2InvoiceLineID".
            If UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only View mode hides an unset value.
                        If Me.ProgressedFrom_Term2InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term3InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term3InvoiceLineID, same pattern as Term1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when either the lookup or the column value is absent.
            Return Me.ProgressedFrom_GroupMemberLK?.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible() As Boolean
        Get
            ' Hook keyed by "ProgressedFrom_Term3InvoiceLineID"; unhandled results fall to Return
            ' False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Term3 line hides the field in View mode.
                        If Me.ProgressedFrom_Term3InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term4InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term4InvoiceLineID, same pattern as Term1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing if the lookup is missing or the column is unset.
            Return Me.ProgressedFrom_GroupMemberLK?.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode only, a missing value hides the field.
                        If Me.ProgressedFrom_Term4InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term5InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term5InvoiceLineID, same pattern as Term1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup or its value is absent.
            Return Me.ProgressedFrom_GroupMemberLK?.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when unset.
                        If Me.ProgressedFrom_Term5InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_Term6InvoiceLineID - Visible - Generated"
    ''' <summary>
    ''' Nullable Guid column Term6InvoiceLineID, same pattern as Term1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup or its value is absent.
            Return Me.ProgressedFrom_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", text) = False Then
                text = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when unset.
                        If Me.ProgressedFrom_Term6InvoiceLineID.HasValue = False Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_VATCode - Visible - Generated"
    ''' <summary>
    ''' Unlike the nullable Guid fields, VATCode returns a plain Guid, so callers never receive
    ''' Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property ProgressedFrom_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' If() coalesces a Nothing result from the ?. access to Guid.Empty, so a missing
            ' lookup object yields Guid.Empty.
            Return If(Me.ProgressedFrom_GroupMemberLK?.VATCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATCode_Label() As String
        Get
            Dim text As String = ""
            ' Hook keyed by "ProgressedFrom_VATCode", with language key "VATCode" as the fallback.
            If UserGetLabelDsc("ProgressedFrom_VATCode", text) = False Then
                text = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Notspecified case, View returns True and every other mode reaches the
                    ' Return True below, so the result is True in any ViewMode and there is no
                    ' empty-value test.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                    End Select

                    Return True
            End Select

            ' Reached only for a hook result other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_GroupDsc - Visible - Generated"
    ''' <summary>
    ''' The attribute names table tblGroup, not tblGroupMember, yet the value is still read from the
    ''' same lookup object.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_GroupDsc() As String
        Get
            ' Design mode returns a literal placeholder string.
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            End If
            ' Nothing when the lookup object is Nothing.
            Return Me.ProgressedFrom_GroupMemberLK?.GroupDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GroupDsc_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_GroupDsc", text) = False Then
                ' The default English label is "Group" although the language key is "GroupDsc".
                text = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_GroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or "" hides the group description in View mode.
                        If Me.ProgressedFrom_GroupDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_ServiceType - Visible - Generated"
    ''' <summary>
    ''' Plain Guid column ServiceType of tblGroup; like VATCode, it never returns Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property ProgressedFrom_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing lookup object is turned into Guid.Empty by If().
            Return If(Me.ProgressedFrom_GroupMemberLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceType_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceType", text) = False Then
                ' Falls back to language key "ServiceType" when the hook returns False.
                text = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' New returns True and every other mode falls through to the Return True
                    ' below, so under Notspecified the field is always shown.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.New : Return True
                    End Select

                    Return True
            End Select

            ' Only an unhandled hook result hides ServiceType.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_ServiceTypeDsc - Visible - Generated"
    ''' <summary>
    ''' String column ServiceTypeDsc of tblServiceType, read through the same lookup object; the
    ''' attribute carries MaxLength 100.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' Nothing when the lookup object is Nothing.
            Return Me.ProgressedFrom_GroupMemberLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceTypeDsc", text) = False Then
                ' Shares the default English text "Service Type" with ServiceType but uses its own
                ' language key "ServiceTypeDsc".
                text = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Hide readonly fields with no value in View mode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or "" hides the description in View mode.
                        If Me.ProgressedFrom_ServiceTypeDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_ServiceTypeCategory - Visible - Generated"
    ''' <summary>
    ''' Byte column ServiceTypeCategory of tblServiceType; the getter never returns Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than reading the lookup.
                Return 1
            End If
            ' CByte(0) keeps the fallback the same type as the property, so a missing lookup
            ' object yields 0.
            Return If(Me.ProgressedFrom_GroupMemberLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label() As String
        Get
            Dim text As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceTypeCategory", text) = False Then
                ' The hook first, then language key "ServiceTypeCategory".
                text = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return text
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with ServiceType, New and every other mode return True under
                    ' Notspecified, so only the hook can hide this field.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.New : Return True
                    End Select

                    Return True
            End Select

            ' Reached only for an unhandled hook result.
            Return False
        End Get
    End Property
#End Region

#Region "ProgressedFrom_UseOfferProcess - Visible - Generated"
    ''' <summary>
    ''' Boolean column UseOfferProcess of tblServiceType; unlike the other fields, this block has
    ''' only a value getter.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ProgressedFrom_UseOfferProcess() As Boolean
        Get
            ' Design mode returns False.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing lookup object also yields False, so callers cannot tell it apart from a
            ' stored False.
            Return If(Me.ProgressedFrom_GroupMemberLK?.UseOfferProcess, False)
        End Get
    End Property

#End Region
End Class
