' Presents one audition applicant record, reached through AuditionApplicant_AuditionApplicantLK,
' as a set of read-only display members on the study member view model. Every value getter returns
' a fixed sample in design mode, a default when the lookup is Nothing, and otherwise the lookup's
' own value unchanged. The _Formatted, _Label and _Visible members first ask user code through
' UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility. They fall back to built-in
' text or rules only when that hook declines. The _Visible rules read the value getter and the
' base class ViewMode, so what a getter returns for a missing row decides whether the field is
' hidden. No member here stores state, so each read recomputes its result from the lookup, the
' hooks and the language strings.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel


    ''' <summary>
    ''' Each field follows one pattern: a raw value read from AuditionApplicant_AuditionApplicantLK,
    ''' an optional _Formatted text, a _Label and a _Visible rule. The per-field strings passed to
    ''' the User* hooks must match the property names, because user code keys its overrides on them.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime() As DateTime
        Get
            ' Checked before the lookup is touched, so design surfaces get a sample value without
            ' any loaded data.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing in this class caches the row. Each read of this property, including the
            ' reads made by the _Formatted and _Visible members below, goes through the lookup
            ' again.
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                ' The property type is a non-nullable DateTime, so Nothing becomes
                ' DateTime.MinValue here, not a null. The visibility rule below treats MinValue as
                ' the empty value for this reason.
                Return Nothing
            Else
                ' A stored value is passed through unchanged, with no time-zone or culture
                ' conversion here. Only the formatting step decides how the date looks.
                Return AuditionApplicant_AuditionApplicantLK.ApplicationDateTime
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns display text for the date. The pattern keeps only two year digits, so two dates a
    ''' hundred years apart with the same day and month give the same text.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted() As String
        Get
            ' If the hook returns True and leaves fv untouched, this empty string is what the
            ' caller gets.
            Dim fv As String = ""
            ' A True result means user code has filled fv, and fv is returned unchanged. Only
            ' False falls back to the built-in format.
            If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", fv) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name in the UI culture
                ' and a two-digit year. The value is never null here, so a missing lookup row is
                ' formatted as the MinValue date rather than left blank.
                fv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
            End If
            Return fv
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption each time it is read. Neither the hook result nor the language string is
    ''' kept, so a change in either shows on the next read.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label() As String
        Get
            ' As with fv above, a True result with nothing written into label leaves the caption
            ' empty.
            Dim label As String = ""
            ' A user-defined label wins. Otherwise the label comes from the language lookup by
            ' key, with the English text passed as the second argument.
            If UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", label) = False Then
                ' The language key is the bare column name, without the AuditionApplicant_ prefix
                ' that the hook key uses. When a field is renamed, the two keys must be changed
                ' separately.
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Worked case: the hook returns Notspecified, ViewMode is Document and the lookup is Nothing.
    ''' The getter yields MinValue, the comparison matches, and the field is hidden. The same case
    ''' in any other view mode returns True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code is final. Only Notspecified falls through to
            ' the built-in rule. That rule hides empty values in document view and always shows
            ' the field in other view modes.
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' In design mode this branch reads the sample date from the getter, and that date
                ' is not MinValue, so a document-view preview shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only document view hides empty values. Every other view mode shows the field
                    ' even when it has no value.
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' MinValue is what the getter returns when the lookup row is missing, so
                        ' the field is hidden in document view. A date actually stored as MinValue
                        ' is hidden the same way.
                        If AuditionApplicant_ApplicationDateTime = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Forms and other non-document modes reach this line whatever the value
                        ' is, so an empty date still gets its field there.
                        Return True
                    End If

            End Select
            ' Reached only for a CheckVisibilityEnum value not handled above, and such a value
            ' hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the table name, the column name and a MaxLength of 20. The getter
    ''' itself applies no length limit and returns the text as stored.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef() As String
        Get
            ' The design-mode text is non-empty, so the field stays visible in a document-view
            ' preview.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' Unlike the date and amount fields, a String keeps a real null reference here. This
            ' field has no _Formatted member, so this class has no built-in text conversion for
            ' it.
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' Returned without trimming, so leading or trailing spaces reach the view and
                ' count towards the emptiness test below.
                Return AuditionApplicant_AuditionApplicantLK.ApplicationRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same caption pattern as the date field: the hook key is the full property name and the
    ''' language key is the column name.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_ApplicationRef", label) = False Then
                label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Worked case in document view with no hook override: Nothing or empty text returns False, and
    ''' a value such as "A1" returns True. Outside document view every value returns True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' In Visual Basic, = "" treats Nothing as an empty string. A null
                        ' reference and an empty string both hide the field, with no separate null
                        ' check. Whitespace-only text counts as present and stays visible.
                        If AuditionApplicant_ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable key whose attribute has no MaxLength. Its only empty value is Nothing. There is
    ''' no _Formatted member, so this class never turns the key into text.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID() As Guid?
        Get
            ' The design-mode Guid? has a value, so the _Visible rule below treats the field as
            ' present in a document-view preview.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                ' The Guid? type keeps the null, so a missing lookup row and an unset key both
                ' read as Nothing.
                Return Nothing
            Else
                ' Returned without any check that the key refers to an existing record. The view
                ' model exposes only the key itself.
                Return AuditionApplicant_AuditionApplicantLK.DiscountCodeID
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_DiscountCodeID", label) = False Then
                label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Follows the same order as the other _Visible members: the user hook decides first, and only
    ''' then does document view hide a null key.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Is Nothing is the emptiness test because the type is Nullable(Of Guid).
                        ' Any key that has a value counts as present.
                        If AuditionApplicant_DiscountCodeID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as DiscountCodeID: a nullable key read straight from the lookup, with no
    ''' _Formatted member.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' Bursary1 and Bursary2 are separate columns with separate hook keys, so a user
                ' override for one has no effect on the other.
                Return AuditionApplicant_AuditionApplicantLK.Bursary1
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Hidden in document view only when the key is Nothing. Bursary1Amt has its own rule, so a set
    ''' key with a zero amount still shows this field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        If AuditionApplicant_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Bursary1 for the second bursary column, with its own hook key.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.Bursary2
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Checked on its own, so Bursary2 can be hidden while Bursary1 shows,
                        ' because each field reads only its own value.
                        If AuditionApplicant_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Decimal, so zero is the only empty value the _Visible rule can test for.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt() As Decimal
        Get
            ' The design-mode amount is non-zero, so the field stays visible in a document-view
            ' preview.
            If Bootstrapper.IsDesignMode Then Return 1
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                ' Decimal is a value type, so Nothing becomes 0. Callers cannot tell a missing
                ' lookup row from a stored zero amount.
                Return Nothing
            Else
                ' The stored amount is returned at its own scale. Rounding to the culture's
                ' currency digits happens only when _Formatted applies the "c" format.
                Return AuditionApplicant_AuditionApplicantLK.Bursary1Amt
            End If
        End Get
    End Property

    ''' <summary>
    ''' Always yields text when the hook declines, even for a missing row, because the amount is
    ''' never null.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted() As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", fv) = False Then
                ' The "c" format takes the thread's current culture, while the date fields use
                ' CurrentUICulture. The currency symbol and separators can therefore follow a
                ' different culture from the month names on the same screen. For example, 1234.5
                ' gives "£1,234.50" under en-GB and "$1,234.50" under en-US.
                fv = String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
            End If
            Return fv
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup for the first amount. The English fallback keeps the abbreviation "Amt"
    ''' exactly as written.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary1Amt", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' A zero amount is hidden in document view, whether it was stored as zero
                        ' or came from a missing row.
                        If AuditionApplicant_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Bursary1Amt for the second amount column, including the conversion of Nothing to 0
    ''' for a missing row.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.Bursary2Amt
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted() As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", fv) = False Then
                ' Worked case: a missing row gives 0, which formats as "£0.00" under en-GB rather
                ' than blank text. The _Visible rule still hides that same zero in document view.
                fv = String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
            End If
            Return fv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_Bursary2Amt", label) = False Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Decimal equality ignores scale, so a stored 0.00 equals 0 and is hidden
                        ' the same way as a plain zero.
                        If AuditionApplicant_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Another nullable key. Its empty value is Nothing, and this class exposes the key without
    ''' resolving it to any descriptive text.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property AuditionApplicant_InterestSource() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.InterestSource
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_InterestSource", label) = False Then
                label = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_InterestSource")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Same null-key test as the other Guid? fields. Any key with a value,
                        ' whatever it is, keeps the field visible in document view.
                        If AuditionApplicant_InterestSource Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable key read from the lookup, with the same design-mode, missing-row and visibility
    ''' handling as the other Guid? fields.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", label) = False Then
                ' The language key is again the bare column name. The hook key on the line above
                ' keeps the full property name.
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        If AuditionApplicant_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First of three nullable dates in this class. Each has a _Formatted member that gives blank
    ''' text for Nothing, unlike ApplicationDateTime_Formatted.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate() As DateTime?
        Get
            ' The sample date has a value, so design previews show formatted text and a visible
            ' field.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                ' The property type is nullable, so Nothing stays a null here, and the _Formatted
                ' and _Visible members treat it as empty.
                Return Nothing
            Else
                ' The lookup's nullable date is passed through, so a row with no leave request
                ' date also gives Nothing, just as a missing row does.
                Return AuditionApplicant_AuditionApplicantLK.LeaveRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted() As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", fv) = False Then
                ' The empty Then branch leaves fv as the empty string it started with, so a null
                ' date gives blank text.
                If AuditionApplicant_LeaveRequestDate Is Nothing Then
                Else
                    ' The nullable date is known to hold a value here, so the formatted text is
                    ' always a real date.
                    fv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
                End If
            End If
            ' When the hook declines, the result is either empty text or a full day-month-year
            ' string. There is no partial form.
            Return fv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Hidden in document view only when the date is null. Unlike
                        ' ApplicationDateTime, there is no MinValue case, because this type is
                        ' nullable and a missing row stays Nothing.
                        If AuditionApplicant_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text with a MaxLength of 255 in its attribute. This getter does no length check or
    ''' trimming.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' Returned as stored. The text has no _Formatted member, so the view receives this
                ' value directly.
                Return AuditionApplicant_AuditionApplicantLK.LeaveRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Same null-or-empty rule as ApplicationRef: Nothing and "" both hide the
                        ' field in document view.
                        If AuditionApplicant_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable key that sits next to the LeaveReasonInfo text below. Each has its own hook key
    ''' and its own visibility rule, so either can show without the other.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property AuditionApplicant_LeaveReason() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.LeaveReason
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_LeaveReason", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReason")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Hides only this key when it is Nothing. The LeaveReasonInfo text next to
                        ' it is tested separately.
                        If AuditionApplicant_LeaveReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text with the same MaxLength of 255 as LeaveRequestInfo, returned untrimmed.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.LeaveReasonInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' A set LeaveReason key with empty info text hides only this field in
                        ' document view. LeaveReason itself stays visible.
                        If AuditionApplicant_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable date with the same Nothing-means-blank handling as LeaveRequestDate.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' A row with no finish date and a missing row both reach the view as Nothing.
                Return AuditionApplicant_AuditionApplicantLK.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted() As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue("AuditionApplicant_FinishDate", fv) = False Then
                ' A null FinishDate gives blank text here, while ApplicationDateTime_Formatted
                ' gives a MinValue date in the same situation.
                If AuditionApplicant_FinishDate Is Nothing Then
                Else
                    fv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
            End If
            Return fv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_FinishDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_FinishDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Document view hides the field only for a null date. Any stored date,
                        ' however early, keeps it visible.
                        If AuditionApplicant_FinishDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The last of the three nullable dates. Its handling matches LeaveRequestDate and FinishDate.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                Return AuditionApplicant_AuditionApplicantLK.ChangeRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted() As String
        Get
            Dim fv As String = ""
            If UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", fv) = False Then
                If AuditionApplicant_ChangeRequestDate Is Nothing Then
                Else
                    ' On this path the getter is read twice, once for the null test and once for
                    ' formatting, and each read goes through the lookup again.
                    fv = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
            End If
            Return fv
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Hidden in document view only when the date is Nothing. The
                        ' ChangeRequestInfo text below has its own test.
                        If AuditionApplicant_ChangeRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Its MaxLength of 1000 is larger than the other info fields. The getter still returns the
    ''' text whole.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' The stored text is returned as is, so a null column and a missing row both reach
                ' the view as Nothing.
                Return AuditionApplicant_AuditionApplicantLK.ChangeRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", label) = False Then
                label = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = ViewModeEnum.Document Then
                        ' Uses the null-or-empty text test. A change request with a date but no
                        ' info text shows the date field and hides this one in document view.
                        If AuditionApplicant_ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The longest text field here, with a MaxLength of 10000 in its attribute. The getter returns
    ''' the value whole.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason() As String
        Get
            ' Design mode returns a short non-empty sample in place of any long stored text.
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then
                Return Nothing
            Else
                ' Passed through from the lookup without trimming or truncation, like the other
                ' text fields.
                Return AuditionApplicant_AuditionApplicantLK.Reason
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Reason. The language key and the English fallback are the same word here, while
    ''' the hook key keeps the AuditionApplicant_ prefix.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Reason_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AuditionApplicant_Reason", label) = False Then
                label = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return label
        End Get
    End Property


End Class
