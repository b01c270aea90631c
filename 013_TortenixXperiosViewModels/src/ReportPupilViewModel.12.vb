' Exposes one group-membership record of a pupil as read-only report properties, each derived on
' demand from GroupMemberID_GroupMemberLK or, in design mode, from fixed sample values. Every
' field follows the same path: the value property reads the lookup through a null-conditional
' access, the _Label property asks UserGetLabelDsc for an override before falling back to
' XperiosLanguage, and the _Visible property asks UserCodeCheckVisibility first and only then
' looks at ViewMode. Because _Visible and _Formatted call the value property, they inherit its
' design-mode and missing-lookup results. Date fields add a _Formatted string, where
' UserGetFormattedValue comes ahead of a culture-based format. No getter here assigns a field.
Imports Tortenix.Xperios.Core

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Read-only fields of the pupil's group membership, all read through
    ''' GroupMemberID_GroupMemberLK. Each field has a value property, a _Label and a _Visible, and
    ''' date fields also have a _Formatted. Nothing is cached, so every get recomputes from the
    ''' lookup. The string keys passed to the User* hooks repeat the property names. Renaming a
    ''' property without its key leaves any override stored under the old key unused.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative As String
        Get
            ' In design mode fixed sample text is returned so the layout can render without a
            ' record. Otherwise ?. gives Nothing when GroupMemberID_GroupMemberLK is not loaded,
            ' rather than throwing at this step.
            Return If(Bootstrapper.IsDesignMode, "(Narrative Value)", GroupMemberID_GroupMemberLK?.Narrative)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Narrative_Label() As String
        Get
            ' _result is passed to the hook before any text is set; on a False return whatever it
            ' holds is replaced below, so only a True return lets the hook's text reach the
            ' caller.
            Dim _result As String = ""
            ' When UserGetLabelDsc returns True, the user-defined label wins. Otherwise the label
            ' comes from XperiosLanguage under the bare field name, not the GroupMemberID_ key
            ' used for the override.
            If Not UserGetLabelDsc("GroupMemberID_Narrative", _result) Then
                ' Because this call sits inside the If, the language lookup is skipped entirely
                ' whenever an override is found.
                _result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show from the hook displays Narrative even when it is empty, and an explicit
    ''' Hide removes it even when it has text; the value itself only matters when the hook returns
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Visible As Boolean
        Get
            ' The hook is called once per read, and its single result is matched against Hide,
            ' Show and Notspecified in that order.
            Select Case UserCodeCheckVisibility("GroupMemberID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is consulted only here, after the hook has left the decision open.
                    Select Case ViewMode
                        ' Case Nothing matches only when ViewMode equals Nothing, which is the
                        ' default value of its type. Only in that mode is an empty field hidden;
                        ' every other mode shows it. The <> "" test uses VB string comparison,
                        ' where Nothing equals "". So a missing lookup or a null Narrative hides
                        ' the field just as an empty string does.
                        Case Nothing : Return (GroupMemberID_Narrative <> "")
                        ' Every ViewMode other than the default shows Narrative, so an empty
                        ' Narrative still gets its row in those modes.
                        Case Else : Return True
                    End Select
                ' Any visibility result other than Hide, Show or Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ties the property to the Experience column of tblGroupMember with MaxLength 4000, against
    ''' 255 for Narrative; this getter itself does not check length.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience As String
        Get
            ' In design mode the sample text is returned even if a lookup is loaded; outside
            ' design mode a missing lookup yields Nothing, which the _Visible test below counts as
            ' empty.
            Return If(Bootstrapper.IsDesignMode, "(Experience Value)", GroupMemberID_GroupMemberLK?.Experience)
        End Get
    End Property

    ''' <summary>
    ''' Resolved like the Narrative label: the override key GroupMemberID_Experience is tried first,
    ''' then the language key Experience.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Experience", _result) Then
                _result = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A text made only of spaces is not equal to "" and therefore shows;
                        ' Nothing and a zero-length string both hide in the default mode.
                        Case Nothing : Return (GroupMemberID_Experience <> "")
                        Case Else : Return True
                    End Select
                ' Outside the three named results the field is hidden, whatever Experience holds.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reason carries MaxLength 4000 on tblGroupMember, the same as Experience and Tags.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason As String
        Get
            ' When the lookup is not loaded, Reason is Nothing, just like the other string, date
            ' and Guid? fields that read from the same lookup.
            Return If(Bootstrapper.IsDesignMode, "(Reason Value)", GroupMemberID_GroupMemberLK?.Reason)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Reason_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Reason", _result) Then
                ' The key Reason and its English text are identical, so only the override key
                ' differs in form.
                _result = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Reason_Visible As Boolean
        Get
            ' Same three-way hook check as the other fields, keyed by GroupMemberID_Reason.
            Select Case UserCodeCheckVisibility("GroupMemberID_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Reason hides in the default ViewMode when it is Nothing or has no
                        ' characters, and shows otherwise.
                        Case Nothing : Return (GroupMemberID_Reason <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this date field carries no MaxLength and gains a _Formatted
    ''' companion.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent As Date?
        Get
            ' CDate converts the sample string under the current culture, and the If widens the
            ' Date result to Date?, so in design mode the value always holds a date.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), GroupMemberID_GroupMemberLK?.InviteAuditionSent)
        End Get
    End Property

    ''' <summary>
    ''' Reads GroupMemberID_InviteAuditionSent twice, once for HasValue and once for the format
    ''' call, so the lookup is accessed on each of those reads.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted As String
        Get
            Dim _result As String = ""
            ' When UserGetFormattedValue returns True its text replaces the built-in format
            ' entirely, including when the date is empty.
            If Not UserGetFormattedValue("GroupMemberID_InviteAuditionSent", _result) Then
                ' Formats with CurrentUICulture rather than CurrentCulture, so the month
                ' abbreviation follows the UI language. The design-mode value renders as
                ' "01-Jan-00" under an English UI culture; the two-digit year drops the century.
                ' With no value the result stays "" instead of showing a formatted default date.
                If GroupMemberID_InviteAuditionSent.HasValue Then _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_InviteAuditionSent)
            End If
            ' Returns the override text, the formatted date, or the initial empty string when the
            ' hook declines and no date is stored.
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionSent", _result) Then
                ' The key is the unspaced field name, while the English text is spaced as Invite
                ' Audition Sent.
                _result = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Visible As Boolean
        Get
            ' The hook is asked with the value property's own name, not with the _Formatted or
            ' _Label name.
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For a Date?, the default ViewMode hides the field only when it has no
                        ' value. Any stored date counts as present.
                        Case Nothing : Return (GroupMemberID_InviteAuditionSent IsNot Nothing)
                        ' In other ViewModes the row shows even without a date; its _Formatted
                        ' text is then empty unless UserGetFormattedValue supplies one.
                        Case Else : Return True
                    End Select
                ' An unrecognised hook result hides the date whether or not it is set.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This Guid? field has no _Formatted property, so the view receives the identifier value
    ''' itself.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant As Guid?
        Get
            ' Guid.Parse runs on each design-mode read; its Guid result widens to Guid? so both
            ' branches of the If share one type.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.InviteAuditionApplicant)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionApplicant", _result) Then
                ' Key InviteAuditionApplicant maps to the spaced text Invite Audition Applicant.
                _result = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For a Guid?, the default ViewMode hides the field only when there is no
                        ' value. Any parsed Guid, whatever its content, counts as present.
                        Case Nothing : Return (GroupMemberID_InviteAuditionApplicant IsNot Nothing)
                        ' Other ViewModes show the applicant row even when the value is Nothing.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second date field; its value, _Formatted, _Label and _Visible properties match
    ''' InviteAuditionSent apart from the names.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate As Date?
        Get
            ' Design mode returns the same sample date as the other date fields, so all of them
            ' render alike in layout.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), GroupMemberID_GroupMemberLK?.AuditionApprovedDate)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same override-then-format order as InviteAuditionSent, keyed by
    ''' GroupMemberID_AuditionApprovedDate.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("GroupMemberID_AuditionApprovedDate", _result) Then
                ' The dd part pads a single-digit day with a leading zero and yy keeps only the
                ' last two digits of the year, so with a three-letter month abbreviation every
                ' result is nine characters: 2 + 1 + 3 + 1 + 2.
                If GroupMemberID_AuditionApprovedDate.HasValue Then _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_AuditionApprovedDate)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApprovedDate", _result) Then
                ' Key AuditionApprovedDate maps to the text Audition Approved Date.
                _result = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hides only when no approval date is stored and ViewMode is the default.
                        Case Nothing : Return (GroupMemberID_AuditionApprovedDate IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags is a 4000-character text column on tblGroupMember, read like the other strings.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            ' Outside design mode the Tags text is returned as stored; no splitting or trimming
            ' happens here.
            Return If(Bootstrapper.IsDesignMode, "(Tags Value)", GroupMemberID_GroupMemberLK?.Tags)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Tags", _result) Then
                ' Key and English text are both Tags.
                _result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A whitespace-only Tags string is not equal to "", so it still shows in
                        ' the default ViewMode.
                        Case Nothing : Return (GroupMemberID_Tags <> "")
                        Case Else : Return True
                    End Select
                ' Any other hook result hides the Tags row.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is held as a Guid? rather than as year text, so this property gives the view an
    ''' identifier, not a printable year.
    ''' </summary>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear As Guid?
        Get
            ' Like the other Guid? fields, a missing lookup gives Nothing, while design mode gives
            ' the parsed sample Guid.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.AcademicYear)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AcademicYear_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AcademicYear", _result) Then
                ' Key AcademicYear maps to the text Academic Year.
                _result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Only a Nothing value hides AcademicYear in the default ViewMode.
                        Case Nothing : Return (GroupMemberID_AcademicYear IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third date field, built the same way as InviteAuditionSent and AuditionApprovedDate.
    ''' </summary>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate As Date?
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), GroupMemberID_GroupMemberLK?.OfferDate)
        End Get
    End Property

    ''' <summary>
    ''' Formats OfferDate under the UI culture unless UserGetFormattedValue supplies the text first.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("GroupMemberID_OfferDate", _result) Then
                ' HasValue guards the format call, so a missing lookup or an unset OfferDate
                ' leaves the result empty rather than formatting Nothing.
                If GroupMemberID_OfferDate.HasValue Then _result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_OfferDate)
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_OfferDate_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_OfferDate", _result) Then
                ' Key OfferDate maps to the text Offer Date.
                _result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In the default ViewMode the offer row appears only once a date is
                        ' stored.
                        Case Nothing : Return (GroupMemberID_OfferDate IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Term1 to Term6 invoice line fields repeat the same value, label and visibility pattern with
    ''' only the number changed. A change to one usually has to be repeated across all six.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID As Guid?
        Get
            ' Design mode gives the parsed sample Guid; otherwise the lookup's Term1InvoiceLineID
            ' is returned, or Nothing when no lookup is loaded.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term1InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID", _result) Then
                ' Each term's key, English text and override key carry its number, so Term1 to
                ' Term6 resolve to separate language entries and separate overrides.
                _result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The default ViewMode shows the term 1 line only when an invoice line
                        ' Guid is present.
                        Case Nothing : Return (GroupMemberID_Term1InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID As Guid?
        Get
            ' Same pattern as Term1, reading Term2InvoiceLineID from the lookup.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term2InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID", _result) Then
                ' Key Term2InvoiceLineID maps to Term 2 Invoice Line ID.
                _result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in the default ViewMode while Term2InvoiceLineID is Nothing.
                        Case Nothing : Return (GroupMemberID_Term2InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID As Guid?
        Get
            ' Reads Term3InvoiceLineID; a missing lookup gives Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term3InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID", _result) Then
                ' Key Term3InvoiceLineID maps to Term 3 Invoice Line ID.
                _result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Term 3 visibility in the default ViewMode uses the same Nothing test as
                        ' the other terms.
                        Case Nothing : Return (GroupMemberID_Term3InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID As Guid?
        Get
            ' Reads Term4InvoiceLineID from the lookup under the same design-mode rule.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term4InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID", _result) Then
                _result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible As Boolean
        Get
            ' The override key GroupMemberID_Term4InvoiceLineID is checked before ViewMode is
            ' looked at.
            Select Case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Nothing : Return (GroupMemberID_Term4InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID As Guid?
        Get
            ' Term5InvoiceLineID is Nothing when the lookup is not loaded.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term5InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", _result) Then
                ' Key Term5InvoiceLineID maps to Term 5 Invoice Line ID.
                _result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Nothing : Return (GroupMemberID_Term5InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID As Guid?
        Get
            ' Last of the six term fields; it reads Term6InvoiceLineID.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), GroupMemberID_GroupMemberLK?.Term6InvoiceLineID)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", _result) Then
                _result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Nothing : Return (GroupMemberID_Term6InvoiceLineID IsNot Nothing)
                        Case Else : Return True
                    End Select
                ' An unrecognised hook result hides term 6, as it does for the other fields.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VATCode is mapped to tblGroupMember and, unlike the Guid? fields before it, is declared as a
    ''' plain Guid.
    ''' </summary>
    <VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property GroupMemberID_VATCode As Guid
        Get
            ' Unlike the other Guid fields, this one is not nullable. A missing lookup is folded
            ' into Guid.Empty, so this property alone cannot tell an absent member apart from a
            ' stored value.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(GroupMemberID_GroupMemberLK?.VATCode, Guid.Empty))
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_VATCode_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_VATCode", _result) Then
                ' Key and English text are both the unspaced VATCode, unlike most labels here,
                ' which space their words.
                _result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            ' Only a Hide result or an unrecognised result hides VATCode; Show and Notspecified
            ' both display it.
            Select Case UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' There is no emptiness test here because the type has no "no value"
                        ' state. Under Notspecified the field shows in every ViewMode, even when
                        ' the lookup is missing.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblGroup rather than tblGroupMember, yet read from the same member lookup.
    ''' GroupMemberID_ServiceType does the same.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            ' GroupDsc is text limited to 100 characters by its attribute; outside design mode a
            ' missing lookup makes it Nothing, which hides it in the default ViewMode.
            Return If(Bootstrapper.IsDesignMode, "(GroupDsc Value)", GroupMemberID_GroupMemberLK?.GroupDsc)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupDsc_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_GroupDsc", _result) Then
                ' The language key GroupDsc differs from its English text "Group". Search by key,
                ' not by the visible text, when tracing this label.
                _result = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Hidden in the default ViewMode when the group description is Nothing or
                        ' has no characters.
                        Case Nothing : Return (GroupMemberID_GroupDsc <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            ' Same folding as VATCode: a missing lookup becomes Guid.Empty and the property is
            ' never Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(GroupMemberID_GroupMemberLK?.ServiceType, Guid.Empty))
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceType_Label() As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceType", _result) Then
                ' Key ServiceType maps to the spaced text Service Type.
                _result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            ' Only Hide or an unrecognised hook result removes ServiceType, since its Notspecified
            ' branch always shows it.
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Same rule as VATCode: with no emptiness test, the field shows in every
                        ' ViewMode under Notspecified.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
