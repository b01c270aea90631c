' Exposes one tuition applicant record to a view as read-only, display-ready fields. Each value
' getter returns a design-time placeholder or reads the matching member of
' TuitionApplicant_TuitionApplicantLK, and returns a neutral value when that record is absent. The
' _Formatted, _Label and _Visible getters each consult a User* hook before their built-in rule,
' and the formatting and visibility rules call back into the field's value getter. Visibility also
' depends on the shared ViewMode, and where a field is tested for emptiness, the type decides the
' test: HasValue for nullable values, a blank string for text and zero for numbers. Nothing here
' writes to the record, and the getters do not depend on being read in any order.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Every detail below follows one pattern: a read-only value taken from
    ''' TuitionApplicant_TuitionApplicantLK, plus a _Label, sometimes a _Formatted and usually a
    ''' _Visible property. Each of these passes the same "TuitionApplicant_&lt;Field&gt;" text to
    ''' the User* hooks, so a rename has to change every key for that field together.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As Date?
        Get
            ' In design mode a fixed placeholder is returned so the screen can render without a
            ' record. The placeholder has a value, so the field also passes the VIEW-mode
            ' emptiness check.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The lookup is read into a local once, so the Nothing test and the member read
                ' act on the same object. Every call of this getter reads the lookup again,
                ' including the calls made from the _Formatted and _Visible getters.
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' With no record the date is Nothing, which the _Formatted and _Visible properties
                ' below treat as empty.
                If objLK Is Nothing Then Return Nothing
                ' Any time-of-day part stored with the date is passed through here unchanged. Only
                ' the dd-MMM-yy display below drops it.
                Return objLK.StartDate
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the start date. It re-reads the value getter, so in design mode it formats
    ''' the placeholder rather than a record value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            ' Starts empty, so a missing date with no hook result yields an empty string rather
            ' than Nothing.
            Dim strReturn = ""
            ' The user hook is asked first, and the built-in format is applied only when it
            ' returns False. A hook that returns True with "" therefore gives a blank display.
            If Not UserGetFormattedValue("TuitionApplicant_StartDate", strReturn) Then
                ' On this path the value getter runs twice, once for HasValue and once inside
                ' String.Format, and both reads go through the lookup. The dd and yy parts are
                ' always two digits, so day 5 shows as 05 and a four-digit year is cut to its last
                ' two digits.
                If TuitionApplicant_StartDate.HasValue Then
                    ' Month names follow the UI culture, so 1 Jan 2000 becomes "01-Jan-00" under
                    ' an English UI culture. A missing date skips this and leaves the empty
                    ' string.
                    strReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [TuitionApplicant_StartDate])
                End If
            End If
            ' When the hook returned True, whatever it left in strReturn is returned as it is,
            ' with no trimming or fallback applied.
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Caption shown beside the start date. It reads neither the record nor the design-mode flag.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
            ' Starts empty, and the language lookup replaces it whenever the hook returns False.
            Dim strReturn As String = ""
            ' A caption from the hook wins. Otherwise the language lookup for key "StartDate"
            ' supplies it, and every _Label property below works the same way.
            If Not UserGetLabelDsc("TuitionApplicant_StartDate", strReturn) Then
                ' The language key is the bare column name, without the TuitionApplicant_ prefix
                ' that the hook key carries. The second argument is the English text passed
                ' alongside that key.
                strReturn = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Worked case: VIEW mode, the hook answers Notspecified, and no record is loaded. The value
    ''' getter returns Nothing and HasValue is False, so the field is hidden. The same situation in
    ''' any other mode shows the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
            ' Hide and Show from the hook are final. Notspecified falls back to the built-in rule:
            ' in VIEW mode an empty value is hidden, and in any other mode the field stays visible
            ' so it can be filled in. Any other result hides the field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                ' The hook is consulted before the value getter, so a Hide or Show answer returns
                ' without any read of the record.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read on each call, so switching modes changes what this getter
                    ' returns without any change to the record.
                    If ViewMode = ViewModeEnum.VIEW Then
                        If Not TuitionApplicant_StartDate.HasValue Then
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
    ''' MaxLength here is attribute data only. This getter returns the stored text without cutting
    ''' it to 1000 characters.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is not blank, so on a designer the notes field passes the
                ' VIEW-mode blank check and is shown.
                Return "(Notes Value)"
            Else
                ' The null-conditional gives Nothing when there is no record, the same outcome as
                ' the explicit check used by the other fields.
                Return TuitionApplicant_TuitionApplicantLK?.Notes
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the notes field. The hook key here is the same text the visibility getter below
    ''' passes to its own hook.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Notes", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside VIEW mode this getter never reads the notes, so an edit screen shows
                    ' the field even when no record is loaded.
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' In VB, = treats Nothing and "" as equal, so both a missing record and
                        ' blank notes hide the field in VIEW mode.
                        If TuitionApplicant_Notes = "" Then
                            Return False
                        Else
                            ' Reached for any text other than Nothing or "", including whitespace
                            ' such as a single space, which is therefore shown in VIEW mode.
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
    ''' A flag column. Unlike the nullable fields it has no empty state, which is why its visibility
    ''' getter below never tests the value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is False, unlike the non-zero placeholders used by
                ' the numeric fields.
                Return False
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' A Boolean cannot hold Nothing, so a missing record reads as False and looks the
                ' same as an unticked value.
                If objLK Is Nothing Then Return False
                ' The record's flag is returned directly. True and False are both treated as a
                ' value to show.
                Return objLK.HireRequired
            End If

        End Get
    End Property
    ''' <summary>
    ''' The English text adds a space that the key lacks. A caption from the hook replaces both.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireRequired", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Only a Hide answer from the hook, or an answer that falls into Case Else, hides this flag.
    ''' An absent record therefore still shows an unticked flag.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True. A Boolean always has a value, so under
                    ' Notspecified the field is shown in every mode, including False in VIEW mode.
                    If ViewMode = ViewModeEnum.VIEW Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable identifier taken directly from the record. This getter does not look up or
    ''' resolve what the identifier refers to.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is Guid.Empty, but because the property is nullable it still
                ' HasValue and counts as present.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' A missing record gives Nothing, so HasValue is False and the VIEW-mode check
                ' below hides the field.
                If objLK Is Nothing Then Return Nothing
                ' The record's value is returned as it is, and whether it is itself Nothing
                ' decides visibility in VIEW mode.
                Return objLK.HireID
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_HireID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Worked case in VIEW mode with the hook at Notspecified: an absent record gives Nothing and
    ''' the field is hidden. A record holding any identifier gives HasValue True and the field is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' Presence is tested with HasValue only, so a stored Guid.Empty is still
                        ' shown in VIEW mode.
                        If Not TuitionApplicant_HireID.HasValue Then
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
    ''' The 500 in the attribute is not applied by this getter, so longer stored text comes back
    ''' whole.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is not blank, so the level also shows in VIEW mode on a
                ' designer.
                Return "(CurrentLevel Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.CurrentLevel
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the level. The hook key keeps the TuitionApplicant_ prefix, while the language
    ''' lookup uses only CurrentLevel.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_CurrentLevel", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' Same Nothing-or-blank rule as the notes field: either one hides the
                        ' level in VIEW mode.
                        If TuitionApplicant_CurrentLevel = "" Then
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
    ''' Unlike the other ID fields, Activity is a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' Nothing converts to Guid.Empty here, so a missing record reads as the empty Guid
                ' rather than as no value.
                If objLK Is Nothing Then Return Nothing
                ' This type has no empty state, so whatever the record holds is what the view
                ' shows. The visibility getter cannot tell a missing record from a stored value.
                Return objLK.Activity
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Activity_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Activity", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Always shown under Notspecified, because a non-nullable Guid has no empty
                    ' state to test.
                    If ViewMode = ViewModeEnum.VIEW Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable like HireID and handled the same way: Nothing when there is no record, otherwise
    ''' the record's own value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.TeacherID
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherID", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Same HasValue rule as HireID. In VIEW mode the field is hidden only when the value is
    ''' Nothing, whether it came from the record or from having no record at all.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        If Not TuitionApplicant_TeacherID.HasValue Then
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
    ''' Stored as a nullable identifier rather than text, so visibility depends on HasValue and not
    ''' on a blank string.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.Subject
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Subject_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Subject", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        If Not TuitionApplicant_Subject.HasValue Then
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
    ''' ActivityRate is an identifier here, not a number. Unlike VATRate and Fee it is tested with
    ''' HasValue, so no zero rule applies.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.ActivityRate
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityRate", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        If Not TuitionApplicant_ActivityRate.HasValue Then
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
    ''' Nullable identifier, handled with the same HasValue visibility rule as the other identifier
    ''' fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TuitionApplicant_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.VATCode
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VATCode", strReturn) Then
                ' The English text given here is identical to the key, with no space added as for
                ' most other fields.
                strReturn = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        If Not TuitionApplicant_VATCode.HasValue Then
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
    ''' As a Single, the rate keeps about seven significant digits, and values are held as binary
    ''' approximations rather than exact decimals.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATRate")>
    Public ReadOnly Property TuitionApplicant_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-zero, so the rate also shows in VIEW mode on a designer.
                Return 1.0F
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' Nothing converts to 0 for a Single, so a missing record looks the same as a zero
                ' rate.
                If objLK Is Nothing Then Return Nothing
                ' The record's rate is returned unchanged, with no rounding or scaling.
                Return objLK.VATRate
            End If

        End Get
    End Property
    ''' <summary>
    ''' Unlike the date, the built-in path here has no HasValue guard, because a Single always has a
    ''' value. A missing record therefore formats as 0 rather than a blank.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATRate_Formatted As String
        Get
            Dim strReturn = ""
            If Not UserGetFormattedValue("TuitionApplicant_VATRate", strReturn) Then
                ' General format with the current culture and no percent sign: 0.2 shows as "0.2",
                ' or as "0,2" in a culture that uses a comma for decimals.
                strReturn = String.Format("{0}", [TuitionApplicant_VATRate])
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATRate_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VATRate", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATRate_Visible As Boolean
        Get
            ' Visibility tests the raw number, not the _Formatted text, so a hook that formats 0
            ' as some other text does not make a zero rate visible in VIEW mode.
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero is compared exactly, so a rate of 0.001 stays visible in VIEW mode and
                    ' only a true 0 hides the field.
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' A zero rate is hidden in VIEW mode. A missing record also reads as 0, so
                        ' it is hidden the same way.
                        Return If([TuitionApplicant_VATRate] = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal holds the fee exactly, so a value such as 12.50 is compared and formatted without
    ''' binary rounding.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Fee")>
    Public ReadOnly Property TuitionApplicant_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1D is not zero, so a designer shows the fee even in VIEW mode,
                ' formatted as one unit of the current currency.
                Return 1D
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' Nothing converts to 0D for a Decimal, so a missing record reads as a zero fee.
                If objLK Is Nothing Then Return Nothing
                Return objLK.Fee
            End If

        End Get
    End Property
    ''' <summary>
    ''' Currency text for the fee. A missing record yields the culture's zero amount, such as $0.00
    ''' under en-US, rather than a blank, and 1234.5 shows as $1,234.50 under that culture.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Fee_Formatted As String
        Get
            Dim strReturn = ""
            If Not UserGetFormattedValue("TuitionApplicant_Fee", strReturn) Then
                ' "c" uses the thread's current culture, not the UI culture used for the start
                ' date. Symbol and decimal places follow that culture, so 1D gives "£1.00" under
                ' en-GB.
                strReturn = String.Format("{0:c}", [TuitionApplicant_Fee])
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Fee_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Fee", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked case in VIEW mode with the hook at Notspecified: 0.00 equals 0 and is
                    ' hidden, and 0.01 is shown. A negative fee such as -5 is also shown, because
                    ' only equality with zero is tested.
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' A zero fee is hidden in VIEW mode, the same as a missing record.
                        Return If([TuitionApplicant_Fee] = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 is an identifier paired with the decimal Bursary1Amt. The two are read from
    ''' separate record members.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.Bursary1
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary1_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary1", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' This is tested apart from Bursary1Amt. The bursary can show while its
                        ' amount is hidden, and the other way round.
                        If Not TuitionApplicant_Bursary1.HasValue Then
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
    ''' Holds the amount only. Nothing here ties it to Bursary1 or checks that one is set when the
    ''' other is.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                ' As with the fee, a missing record gives 0.
                If objLK Is Nothing Then Return Nothing
                Return objLK.Bursary1Amt
            End If

        End Get
    End Property
    ''' <summary>
    ''' Uses the same current-culture currency format as the fee, so the fee and both bursary
    ''' amounts share a symbol and a number of decimal places.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim strReturn = ""
            If Not UserGetFormattedValue("TuitionApplicant_Bursary1Amt", strReturn) Then
                strReturn = String.Format("{0:c}", [TuitionApplicant_Bursary1Amt])
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary1Amt", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Worked case in VIEW mode: with Bursary1 set and an amount of 0, the bursary is visible
    ''' beside a hidden amount. With Bursary1 unset and an amount of 250, the reverse holds.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' An amount of 0 is hidden in VIEW mode even when Bursary1 itself is set.
                        Return If([TuitionApplicant_Bursary1Amt] = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary. It has the same shape as Bursary1 but reads its own record members and
    ''' passes its own hook keys.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.Bursary2
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary2", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' Tested apart from Bursary2Amt, in the same way as the first bursary.
                        If Not TuitionApplicant_Bursary2.HasValue Then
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
    ''' Amount for the second bursary. It is read independently of Bursary2, and no rule here links
    ''' the two.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                Return objLK.Bursary2Amt
            End If

        End Get
    End Property
    ''' <summary>
    ''' A hook result for this key replaces only this amount's text. The fee and the first bursary
    ''' amount are formatted under their own keys.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim strReturn = ""
            If Not UserGetFormattedValue("TuitionApplicant_Bursary2Amt", strReturn) Then
                strReturn = String.Format("{0:c}", [TuitionApplicant_Bursary2Amt])
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary2Amt", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return strReturn
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' A zero amount is hidden in VIEW mode whether or not Bursary2 is set.
                        Return If([TuitionApplicant_Bursary2Amt] = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable identifier like the bursaries, and its visibility in VIEW mode rests on HasValue
    ''' alone.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                ' A Nothing stored in the record and a Nothing from a missing record look the same
                ' to callers.
                Return objLK.Remission
            End If

        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Remission", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Worked case with the hook answering Show: the field is visible in VIEW mode even with no
    ''' record, because Show returns before the value is read.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.VIEW Then
                        ' Tested apart from RemissionAmt, so the remission and its amount can
                        ' differ in visibility.
                        If Not TuitionApplicant_Remission.HasValue Then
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
    ''' Subsidy follows the same shape as Remission: a nullable identifier read from the record,
    ''' with a caption that comes from the hook or the language lookup.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK = TuitionApplicant_TuitionApplicantLK
                If objLK Is Nothing Then Return Nothing
                ' Returns the record's Subsidy member unchanged. A missing record gives Nothing
                ' through the check above.
                Return objLK.Subsidy
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the subsidy. The hook key carries the TuitionApplicant_ prefix, while the
    ''' language key is just Subsidy.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim strReturn As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Subsidy", strReturn) Then
                strReturn = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strReturn
        End Get
    End Property


End Class
