' Exposes fields of the group member lookup record (GroupMemberID_GroupMemberLK) as read-only
' properties on the exam record view model, so a form can show them next to the record's own
' fields. Each field comes as a set of properties: a value property, a label and a visibility
' flag, plus a culture-formatted string for the date fields. The value property reads through the
' shared lookup, or returns a fixed placeholder when Bootstrapper reports design mode. The label,
' formatting and visibility properties each call a User* hook first and use the built-in rule only
' when the hook declines. Visibility also depends on ViewMode, so the value property must work
' before visibility can be decided.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Imports Tortenix.Xperios.Models

Imports SkiaSharp

Partial Public Class ExamRecordViewModel


#Region "Child Lookup: GroupMemberID_InviteAuditionSent"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_InviteAuditionSent (tblGroupMember.InviteAuditionSent)
    ''' </summary>
    ''' <value>Nullable Date</value>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent As Date?
        Get


            ' The design-mode check comes before the lookup read, so a designer can render the
            ' property without a loaded record; the placeholder is fixed text, not data.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The null-conditional makes the whole expression Nothing when the lookup is Nothing,
            ' so the date reads as unset.
            Return GroupMemberID_GroupMemberLK?.InviteAuditionSent
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. It stays an empty string when the hook declines and the lookup
    ''' has no date, so bindings never receive Nothing from this property.
    ''' </summary>
    ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted As String
        Get
            Dim res As String = ""
            Dim f As String = "dd-MMM-yy"
            ' The hook gets the first chance to supply the text through res; only when it returns
            ' False does the built-in format below apply.
            If Not UserGetFormattedValue("GroupMemberID_InviteAuditionSent", res) Then
                If GroupMemberID_InviteAuditionSent.HasValue Then
                    ' Concatenation yields the composite format "{0:dd-MMM-yy}": two-digit day,
                    ' abbreviated month name from the current UI culture, two-digit year. The
                    ' boxed Nullable carries its Date because HasValue was checked.
                    res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:" & f & "}", GroupMemberID_InviteAuditionSent)
                End If
            End If
            ' An empty string here means either no date or a hook that left res empty; callers
            ' cannot tell these apart.
            Return res

        End Get
    End Property

    ''' <summary>
    ''' Label text: a hook override comes first, then the language table entry keyed by the bare
    ''' column name, with the English text as the fallback.
    ''' </summary>
    ReadOnly Property GroupMemberID_InviteAuditionSent_Label As String
        Get
            Dim res As String = ""
            ' The key passed to the hook carries the GroupMemberID_ prefix, while the language
            ' lookup below uses only the column name, so overrides can target this view model
            ' alone.
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionSent", res) Then
                res = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in three layers: the hook's explicit Hide or Show wins; otherwise view
    ''' mode hides an empty date; every other mode shows the field so it can be edited or inspected.
    ''' </summary>
    ReadOnly Property GroupMemberID_InviteAuditionSent_Visible As Boolean
        Get
            ' The three cases are matched by exact value; any other value of the enum skips them
            ' and reaches the final Return False.
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty read-only field adds nothing, so it is suppressed.
                    ' Edit and other modes keep it visible even when no date is set.
                    Select Case ViewMode
                        Case FormMode.View

                            If GroupMemberID_InviteAuditionSent.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value outside Hide, Show and Notspecified,
            ' which makes unknown results hide the field.
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_InviteAuditionApplicant"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_InviteAuditionApplicant (tblGroupMember.InviteAuditionApplicant)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant As Guid?
        Get


            ' Design mode gets a parsed constant Guid, so the designer binding has a non-null
            ' value without touching the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Stays Nothing when the lookup record is absent; the visibility rule below relies on
            ' HasValue for that case.
            Return GroupMemberID_GroupMemberLK?.InviteAuditionApplicant
        End Get
    End Property


    ''' <summary>
    ''' Fallback label is the spaced English form of the column name when neither the hook nor the
    ''' language table supplies one.
    ''' </summary>
    ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionApplicant", res) Then
                res = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' No _Formatted property exists for this Guid; visibility follows the same hook-then-mode rule
    ''' as the date fields.
    ''' </summary>
    ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' In View mode an absent lookup and an unset applicant both give
                            ' HasValue False and hide the field.
                            If GroupMemberID_InviteAuditionApplicant.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_AuditionApprovedDate"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_AuditionApprovedDate (tblGroupMember.AuditionApprovedDate)
    ''' </summary>
    ''' <value>Nullable Date</value>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate As Date?
        Get


            ' Same design placeholder as the other date fields, so previews of every date show the
            ' same sample value.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Nullable Date from the lookup; Nothing when either the lookup or its
            ' AuditionApprovedDate is missing.
            Return GroupMemberID_GroupMemberLK?.AuditionApprovedDate
        End Get
    End Property
    ''' <summary>
    ''' Uses the same dd-MMM-yy pattern as the other dates; changing the local f here affects only
    ''' this field.
    ''' </summary>
    ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted As String
        Get
            Dim res As String = ""
            Dim f As String = "dd-MMM-yy"
            If Not UserGetFormattedValue("GroupMemberID_AuditionApprovedDate", res) Then
                If GroupMemberID_AuditionApprovedDate.HasValue Then
                    ' Formatted with CurrentUICulture, not CurrentCulture, so the month
                    ' abbreviation follows the user's interface language.
                    res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:" & f & "}", GroupMemberID_AuditionApprovedDate)
                End If
            End If
            Return res

        End Get
    End Property

    ''' <summary>
    ''' The hook key and the language key differ by the GroupMemberID_ prefix, as in the other
    ''' regions.
    ''' </summary>
    ReadOnly Property GroupMemberID_AuditionApprovedDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApprovedDate", res) Then
                res = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The hook result is checked first; only Notspecified falls through to the mode-dependent
    ''' rule.
    ''' </summary>
    ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' An approved date hides in View mode when it is unset.
                            If GroupMemberID_AuditionApprovedDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Tags"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Tags (tblGroupMember.Tags)
    ''' </summary>
    ''' <value>Character String</value>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get


            ' The string placeholder names its column, so each text field is easy to tell apart in
            ' a designer preview.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If

            ' Returns Nothing, not an empty string, when the lookup is absent; the attribute's
            ' MaxLength of 4000 applies to editors, not to this getter.
            Return GroupMemberID_GroupMemberLK?.Tags
        End Get
    End Property


    ''' <summary>
    ''' Key and fallback text are both "Tags" because the column name needs no spacing.
    ''' </summary>
    ReadOnly Property GroupMemberID_Tags_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Tags", res) Then
                res = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Text fields use a string comparison instead of HasValue in View mode.
    ''' </summary>
    ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' The VB = operator treats Nothing as equal to "", so a missing
                            ' lookup, a Nothing value and an empty string all hide the field in
                            ' View mode.
                            If GroupMemberID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_AcademicYear"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_AcademicYear (tblGroupMember.AcademicYear)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear As Guid?
        Get


            ' Design mode returns the same parsed Guid constant as the other Guid lookups.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nullable Guid; Nothing covers both an absent lookup and an unset academic year.
            Return GroupMemberID_GroupMemberLK?.AcademicYear
        End Get
    End Property


    ''' <summary>
    ''' The language key "AcademicYear" is shared with any other screen that uses that column name.
    ''' </summary>
    ReadOnly Property GroupMemberID_AcademicYear_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AcademicYear", res) Then
                res = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Hidden in View mode only when no value is present; the Guid itself is shown as stored, with
    ''' no description lookup here.
    ''' </summary>
    ReadOnly Property GroupMemberID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' HasValue is False when the lookup row is missing.
                            If GroupMemberID_AcademicYear.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_OfferDate"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_OfferDate (tblGroupMember.OfferDate)
    ''' </summary>
    ''' <value>Nullable Date</value>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate As Date?
        Get


            ' The placeholder date keeps design previews of OfferDate consistent with the other
            ' date fields.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Passes the lookup's nullable OfferDate through unchanged.
            Return GroupMemberID_GroupMemberLK?.OfferDate
        End Get
    End Property
    ''' <summary>
    ''' Returns "" when there is no offer date and the hook does not supply text.
    ''' </summary>
    ReadOnly Property GroupMemberID_OfferDate_Formatted As String
        Get
            Dim res As String = ""
            Dim f As String = "dd-MMM-yy"
            If Not UserGetFormattedValue("GroupMemberID_OfferDate", res) Then
                If GroupMemberID_OfferDate.HasValue Then
                    ' The result has the shape two-digit day, dash, culture month abbreviation,
                    ' dash, two-digit year.
                    res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:" & f & "}", GroupMemberID_OfferDate)
                End If
            End If
            Return res

        End Get
    End Property

    ''' <summary>
    ''' The fallback English label is "Offer Date".
    ''' </summary>
    ReadOnly Property GroupMemberID_OfferDate_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_OfferDate", res) Then
                res = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Follows the three-layer rule: hook, then View-mode emptiness, then shown.
    ''' </summary>
    ReadOnly Property GroupMemberID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' The offer date is hidden in View mode when unset.
                            If GroupMemberID_OfferDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term1InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term1InvoiceLineID (tblGroupMember.Term1InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID As Guid?
        Get


            ' Each TermN invoice line field repeats this pattern with its own column name.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when the member has no term 1 invoice line or the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.Term1InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Fallback label spells out "Term 1 Invoice Line ID".
    ''' </summary>
    ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The hook can force the term field on or off regardless of mode.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' An absent term 1 invoice line hides the field in View mode only.
                            If GroupMemberID_Term1InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term2InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term2InvoiceLineID (tblGroupMember.Term2InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID As Guid?
        Get


            ' Design placeholder for the term 2 line, shared with the other Guid fields.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads Term2InvoiceLineID through the same lookup instance as every other region.
            Return GroupMemberID_GroupMemberLK?.Term2InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' The language key keeps the compact column name; the spaced text is only the fallback.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Same visibility logic as term 1; the two keys differ only in the column suffix.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' The term 2 field is hidden in View mode when there is no value.
                            If GroupMemberID_Term2InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term3InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term3InvoiceLineID (tblGroupMember.Term3InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID As Guid?
        Get


            ' Design placeholder for the term 3 invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing when the term 3 line or the lookup itself is missing.
            Return GroupMemberID_GroupMemberLK?.Term3InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' The hook override key for the term 3 label is "GroupMemberID_Term3InvoiceLineID".
    ''' </summary>
    ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Hook Hide or Show decides outright; Notspecified defers to ViewMode.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' In View mode the field shows only when a term 3 line is present.
                            If GroupMemberID_Term3InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term4InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term4InvoiceLineID (tblGroupMember.Term4InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID As Guid?
        Get


            ' Design placeholder for the term 4 invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads the term 4 column from the shared lookup.
            Return GroupMemberID_GroupMemberLK?.Term4InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Fallback label is "Term 4 Invoice Line ID".
    ''' </summary>
    ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The visibility decision for term 4 mirrors the other term fields.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' HasValue False hides term 4 in View mode.
                            If GroupMemberID_Term4InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term5InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term5InvoiceLineID (tblGroupMember.Term5InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID As Guid?
        Get


            ' Design placeholder for the term 5 invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing propagates when either the lookup or the term 5 value is absent.
            Return GroupMemberID_GroupMemberLK?.Term5InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' The language key "Term5InvoiceLineID" has no spaces; the fallback text adds them.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' An unrecognised hook result ends at the final Return False.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' The term 5 field is hidden in View mode when unset.
                            If GroupMemberID_Term5InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_Term6InvoiceLineID"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_Term6InvoiceLineID (tblGroupMember.Term6InvoiceLineID)
    ''' </summary>
    ''' <value>Nullable Guid</value>
    <VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID As Guid?
        Get


            ' Design placeholder for the term 6 invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reads the term 6 column from the lookup.
            Return GroupMemberID_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property


    ''' <summary>
    ''' Fallback label is "Term 6 Invoice Line ID".
    ''' </summary>
    ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", res) Then
                res = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Term 6 follows the same hook-then-mode rule as the other term fields.
    ''' </summary>
    ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' The term 6 field is hidden in View mode when no value is present.
                            If GroupMemberID_Term6InvoiceLineID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_VATCode"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_VATCode (tblGroupMember.VATCode)
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property GroupMemberID_VATCode As Guid
        Get


            ' VATCode is a non-nullable Guid, so the design branch and the normal branch both
            ' return a concrete Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null-conditional yields Nothing when the lookup is absent, and VB converts
            ' Nothing to Guid's default for this non-nullable return type; a missing lookup
            ' therefore reads as that default, not as unset.
            Return GroupMemberID_GroupMemberLK?.VATCode
        End Get
    End Property


    ''' <summary>
    ''' The fallback text equals the key "VATCode", with no spacing added.
    ''' </summary>
    ReadOnly Property GroupMemberID_VATCode_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_VATCode", res) Then
                res = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Without the hook, this field is shown in every mode, because it has no emptiness test.
    ''' </summary>
    ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else remains, so every ViewMode, including View, returns True when
                    ' the hook returns Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_GroupDsc"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_GroupDsc (tblGroup.GroupDsc)
    ''' </summary>
    ''' <value>Character String</value>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get


            ' The GroupDsc placeholder names its column for designer previews.
            If Bootstrapper.IsDesignMode Then
                Return "(GroupDsc Value)"
            End If

            ' GroupDsc is from the group table, not the member table, yet is read through the same
            ' member lookup object.
            Return GroupMemberID_GroupMemberLK?.GroupDsc
        End Get
    End Property


    ''' <summary>
    ''' The fallback label is the short "Group" rather than the column name.
    ''' </summary>
    ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_GroupDsc", res) Then
                res = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Text visibility uses the string test in View mode, like Tags.
    ''' </summary>
    ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' Nothing and "" compare equal in VB, so a missing group description
                            ' hides the field in View mode.
                            If GroupMemberID_GroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_ServiceType"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_ServiceType (tblGroup.ServiceType)
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get


            ' ServiceType is a non-nullable Guid, so design mode returns a concrete parsed Guid.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A missing lookup becomes Guid's default through VB's conversion of Nothing, so the
            ' property cannot report the absence separately.
            Return GroupMemberID_GroupMemberLK?.ServiceType
        End Get
    End Property


    ''' <summary>
    ''' Fallback label "Service Type" is the same text used for ServiceTypeDsc, so both fields carry
    ''' the same label unless the table or hook differs.
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceType", res) Then
                res = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The hook can still hide this field; otherwise it is shown in all modes.
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The only branch is Case Else, so no mode hides the field when the hook gives
                    ' Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_ServiceTypeDsc"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_ServiceTypeDsc (tblServiceType.ServiceTypeDsc)
    ''' </summary>
    ''' <value>Character String</value>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
        Get


            ' Placeholder text for the service type description in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If

            ' Reads ServiceTypeDsc, a column of the service type table, through the member lookup.
            Return GroupMemberID_GroupMemberLK?.ServiceTypeDsc
        End Get
    End Property


    ''' <summary>
    ''' Fallback text "Service Type" matches the ServiceType label, while the language key differs.
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", res) Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The description field, unlike the ServiceType Guid, can be hidden when empty.
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormMode.View

                            ' Nothing and "" both hide the description in View mode, by VB string
                            ' equality.
                            If GroupMemberID_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_ServiceTypeCategory"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_ServiceTypeCategory (tblServiceType.ServiceTypeCategory)
    ''' </summary>
    ''' <value>Byte</value>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
        Get


            ' Byte placeholder 1 is returned in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' For a missing lookup, VB converts Nothing to Byte's default, 0, so the property
            ' returns 0 and never Nothing.
            Return GroupMemberID_GroupMemberLK?.ServiceTypeCategory
        End Get
    End Property


    ''' <summary>
    ''' The fallback label is "Service Type Category".
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", res) Then
                res = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' No emptiness test exists, so a 0 category stays visible in View mode.
    ''' </summary>
    ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Case Else is the only branch, so a Notspecified hook result shows the field
                    ' in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Child Lookup: GroupMemberID_UseOfferProcess"

    ''' <summary>
    ''' Lookup Property: GroupMemberID_UseOfferProcess (tblServiceType.UseOfferProcess)
    ''' </summary>
    ''' <value>Boolean Flag</value>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
        Get


            ' Design mode reports False for the flag.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' With no lookup, Nothing converts to Boolean's default, False, so a missing record
            ' reads the same as a stored False.
            Return GroupMemberID_GroupMemberLK?.UseOfferProcess
        End Get
    End Property


    ''' <summary>
    ''' The fallback label is "Use Offer Process".
    ''' </summary>
    ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("GroupMemberID_UseOfferProcess", res) Then
                res = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return res
        End Get
    End Property


    ''' <summary>
    ''' The flag is never hidden for being False; only the hook can hide it.
    ''' </summary>
    ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every ViewMode reaches Case Else and returns True when the hook is
                    ' Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region


End Class
