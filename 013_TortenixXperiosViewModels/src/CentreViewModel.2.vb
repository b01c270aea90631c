' Exposes read-only display data for a centre's area, its prospectus lookup and its manager
' teacher lookup, as one part of the partial CentreViewModel. Each value property reads a single
' field through Prospectus_ProspectusLK or Manager_TeacherLK with null-conditional access, and
' returns a fixed literal instead when Bootstrapper.IsDesignMode is set. Companion _Label
' properties ask UserGetLabelDsc first and fall back to XperiosLanguage. Companion _Visible
' properties ask UserCodeCheckVisibility and look at ViewMode and the value only when that answer
' is Notspecified. _Formatted date properties ask UserGetFormattedValue before formatting, and
' since this part stores no state, every getter recomputes from the current lookups and ViewMode
' on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ModelInterfaces
Imports Tortenix.Xperios.Models


Partial Public Class CentreViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Properties"
    ''' <summary>
    ''' Label resolution has two steps: UserGetLabelDsc is asked under the full property-style key
    ''' Area_AreaDsc, and only when it returns False does the text come from
    ''' XperiosLanguage.GetLanguageString with the shorter key AreaDsc and the text Area. Renaming
    ''' the property without also changing the Area_AreaDsc string would detach any override keyed
    ''' to the old name.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Label As String
        Get
            ' sRes starts as an empty string, so a successful UserGetLabelDsc call that leaves it
            ' untouched yields an empty label rather than Nothing.
            Dim sRes = ""
            If Not UserGetLabelDsc("Area_AreaDsc", sRes) Then sRes = XperiosLanguage.GetLanguageString("AreaDsc", "Area")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the area description is shown. The user-code answer is checked first, then
    ''' the view mode, then the value itself.
    ''' </summary>
    Public ReadOnly Property Area_AreaDsc_Visible As Boolean
        Get
            ' A Hide or Show answer from UserCodeCheckVisibility overrides everything below it.
            ' ViewMode and the field content matter only when the answer is Notspecified.
            Select Case UserCodeCheckVisibility("Area_AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' VB string equality treats Nothing as equal to an empty string, so a
                            ' null and a blank description both hide the field in Edit mode. For
                            ' example, Notspecified with ViewMode Edit and an empty description
                            ' returns False, while the same empty value in any other mode returns
                            ' True.
                            If Area_AreaDsc = "" Then Return False

                            Return True

                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified ends here
                ' and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the language key Archive, the same key Prospectus_Archive_Label uses. The two labels
    ''' share one resource text unless UserGetLabelDsc overrides one of them under its full key.
    ''' </summary>
    Public ReadOnly Property Area_Archive_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Area_Archive", sRes) Then sRes = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' No value property is read for Area_Archive here, so visibility rests only on the user-code
    ''' answer.
    ''' </summary>
    Public ReadOnly Property Area_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so Notspecified shows the field in
                    ' every view mode, including Edit.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads ProspectusDsc from the Prospectus_ProspectusLK lookup. The null-conditional yields
    ''' Nothing instead of throwing when no lookup is loaded. The MaxLength of 100 named on VSEditor
    ''' is not applied by this getter, which returns the lookup text unchanged.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public ReadOnly Property Prospectus_ProspectusDsc As String
        Get
            ' Design mode returns before the lookup is touched, so the designer gets text without
            ' any loaded record.
            If Bootstrapper.IsDesignMode Then
                Return "(ProspectusDsc Value)"
            End If
            Return Prospectus_ProspectusLK?.ProspectusDsc
        End Get
    End Property

    ''' <summary>
    ''' Label follows the same override-then-language order as Area_AreaDsc_Label, under the key
    ''' Prospectus_ProspectusDsc and language key ProspectusDsc.
    ''' </summary>
    Public ReadOnly Property Prospectus_ProspectusDsc_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_ProspectusDsc", sRes) Then sRes = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            Return sRes
        End Get
    End Property
    Public ReadOnly Property Prospectus_ProspectusDsc_Visible As Boolean
        Get
            ' Visibility is keyed by the full name Prospectus_ProspectusDsc, so user code can hide
            ' the prospectus description separately from the area description.
            Select Case UserCodeCheckVisibility("Prospectus_ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' A missing lookup makes Prospectus_ProspectusDsc Nothing, which the =
                            ' comparison treats as empty, so in Edit mode the field hides both
                            ' when no prospectus is loaded and when its description is blank.
                            If Prospectus_ProspectusDsc = "" Then Return False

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
    ''' If(..., False) collapses a missing lookup to False, so callers cannot tell a prospectus
    ''' marked not assignable from no prospectus at all.
    ''' </summary>
    <VSEditor("tblProspectus", "Assignable")>
    Public ReadOnly Property Prospectus_Assignable As Boolean
        Get
            ' The design-mode result matches the missing-lookup result, so a designer view shows
            ' the same unchecked state as an empty record.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Prospectus_ProspectusLK?.Assignable, False)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key Assignable when UserGetLabelDsc has no text for
    ''' Prospectus_Assignable.
    ''' </summary>
    Public ReadOnly Property Prospectus_Assignable_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_Assignable", sRes) Then sRes = XperiosLanguage.GetLanguageString("Assignable", "Assignable")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always has a value, so unlike the text and nullable fields there is no Edit-mode
    ''' emptiness test.
    ''' </summary>
    Public ReadOnly Property Prospectus_Assignable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus_Assignable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified therefore shows the flag in every view mode, even when no
                    ' prospectus is loaded and the value shown is the coalesced False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Declared as a non-nullable Guid, unlike SchoolType and SchoolCategory, so a missing lookup
    ''' is coalesced to Guid.Empty rather than reported as Nothing.
    ''' </summary>
    <VSEditor("tblProspectus", "BusinessType")>
    Public ReadOnly Property Prospectus_BusinessType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(Prospectus_ProspectusLK?.BusinessType, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' The language fallback text separates the words of the key, Business Type, while the override
    ''' key stays Prospectus_BusinessType.
    ''' </summary>
    Public ReadOnly Property Prospectus_BusinessType_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_BusinessType", sRes) Then sRes = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Because this value is never Nothing, the rule has no Edit-mode branch. Notspecified shows
    ''' the field in every mode, even when the lookup is absent.
    ''' </summary>
    Public ReadOnly Property Prospectus_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid. It is Nothing both when the lookup is absent and when the lookup holds no
    ''' school type, and callers see those two cases alike.
    ''' </summary>
    <VSEditor("tblProspectus", "SchoolType")>
    Public ReadOnly Property Prospectus_SchoolType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Prospectus_ProspectusLK?.SchoolType
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key SchoolType when no override exists for Prospectus_SchoolType.
    ''' </summary>
    Public ReadOnly Property Prospectus_SchoolType_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_SchoolType", sRes) Then sRes = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the school type follows the user-code answer first, then ViewMode.
    ''' </summary>
    Public ReadOnly Property Prospectus_SchoolType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus_SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Nullable values use Is Nothing instead of the string comparison used
                            ' for text fields. In Edit mode a missing school type hides the field,
                            ' and any other mode shows it.
                            If Prospectus_SchoolType Is Nothing Then Return False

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
    ''' Same nullable-Guid read as Prospectus_SchoolType, taken from the SchoolCategory field of the
    ''' same lookup.
    ''' </summary>
    <VSEditor("tblProspectus", "SchoolCategory")>
    Public ReadOnly Property Prospectus_SchoolCategory As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Prospectus_ProspectusLK?.SchoolCategory
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key SchoolCategory with the text School Category.
    ''' </summary>
    Public ReadOnly Property Prospectus_SchoolCategory_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_SchoolCategory", sRes) Then sRes = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the school category is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Prospectus_SchoolCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus_SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' In Edit mode the category is hidden when Nothing, which also covers
                            ' the case where Prospectus_ProspectusLK is not loaded.
                            If Prospectus_SchoolCategory Is Nothing Then Return False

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
    ''' Shares the language key Archive with Area_Archive_Label. The override lookup is still keyed
    ''' by Prospectus_Archive, so the two labels can differ only through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Prospectus_Archive_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Prospectus_Archive", sRes) Then sRes = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Like Area_Archive_Visible, this has no value to test, so Notspecified shows the field in all
    ''' modes.
    ''' </summary>
    Public ReadOnly Property Prospectus_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the manager's start date from Manager_TeacherLK. The result is Nothing when either the
    ''' lookup or the stored date is absent.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Manager_DateStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Manager_TeacherLK?.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' Formatting order: a formatted value supplied by UserGetFormattedValue wins outright.
    ''' Otherwise a missing date returns s, and any other date is formatted by the current UI
    ''' culture.
    ''' </summary>
    Public ReadOnly Property Manager_DateStarted_Formatted As String
        Get
            Dim s = ""
            If UserGetFormattedValue("Manager_DateStarted", s) Then Return s
            ' Returns s as left by the failed override call. It starts as an empty string, so the
            ' usual result for a missing date is empty text.
            If Manager_DateStarted Is Nothing Then Return s
            ' The pattern dd-MMM-yy gives a two-digit day, the culture's abbreviated month name
            ' and a two-digit year, joined by hyphens. CurrentUICulture picks the month
            ' abbreviation, so the same date can show different month text for different UI
            ' languages. The two-digit year also makes dates a century apart look identical.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateStarted)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key DateStarted with the text Date Started.
    ''' </summary>
    Public ReadOnly Property Manager_DateStarted_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_DateStarted", sRes) Then sRes = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule checks the raw Manager_DateStarted value, not the _Formatted text. An
    ''' override that formats a missing date still leaves the field hidden in Edit mode.
    ''' </summary>
    Public ReadOnly Property Manager_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Hides an unset start date only in Edit mode. Other modes show the
                            ' field even though its formatted text is empty.
                            If Manager_DateStarted Is Nothing Then Return False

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
    ''' Same read as Manager_DateStarted, applied to DateFinished. The two dates are not compared
    ''' with each other here, so a finish before a start passes through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Manager_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Manager_TeacherLK?.DateFinished
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-format chain as Manager_DateStarted_Formatted, keyed by
    ''' Manager_DateFinished.
    ''' </summary>
    Public ReadOnly Property Manager_DateFinished_Formatted As String
        Get
            Dim s = ""
            If UserGetFormattedValue("Manager_DateFinished", s) Then Return s
            If Manager_DateFinished Is Nothing Then Return s
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateFinished)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key DateFinished with the text Date Finished.
    ''' </summary>
    Public ReadOnly Property Manager_DateFinished_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_DateFinished", sRes) Then sRes = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the finish date is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' An unfinished tenure, a Nothing date, hides this field in Edit mode
                            ' but not in other modes.
                            If Manager_DateFinished Is Nothing Then Return False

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
    ''' Returns the pay reference text as stored. The MaxLength of 20 on VSEditor is not enforced by
    ''' this read-only getter.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Manager_PayReference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PayReference Value)"
            End If
            Return Manager_TeacherLK?.PayReference
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key PayReference with the text Pay Reference.
    ''' </summary>
    Public ReadOnly Property Manager_PayReference_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_PayReference", sRes) Then sRes = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pay reference is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Nothing and an empty string both count as blank here, so a missing
                            ' teacher lookup hides the pay reference in Edit mode.
                            If Manager_PayReference = "" Then Return False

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
    ''' Date of birth comes from the same teacher lookup. It is Nothing when the lookup is absent or
    ''' the date is unset.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property Manager_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Manager_TeacherLK?.DOB
        End Get
    End Property
    ''' <summary>
    ''' The dd-MMM-yy pattern drops the century, so a birth date renders with a two-digit year
    ''' unless UserGetFormattedValue supplies other text for Manager_DOB.
    ''' </summary>
    Public ReadOnly Property Manager_DOB_Formatted As String
        Get
            Dim s = ""
            If UserGetFormattedValue("Manager_DOB", s) Then Return s
            If Manager_DOB Is Nothing Then Return s
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DOB)
        End Get
    End Property

    ''' <summary>
    ''' The language key and the fallback text are both DOB, so no spacing is added as it is for
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property Manager_DOB_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_DOB", sRes) Then sRes = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the date of birth is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' An unset date of birth hides the field in Edit mode only.
                            If Manager_DOB Is Nothing Then Return False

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
    ''' A missing lookup is coalesced to False, the same value as an unqualified teacher.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Manager_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Manager_TeacherLK?.QualifiedTeacher, False)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key QualifiedTeacher with the text Qualified Teacher.
    ''' </summary>
    Public ReadOnly Property Manager_QualifiedTeacher_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_QualifiedTeacher", sRes) Then sRes = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so visibility rests on the user-code answer, and Notspecified
    ''' always shows the field.
    ''' </summary>
    Public ReadOnly Property Manager_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns DfEENo text unchanged. The 12-character MaxLength on VSEditor is not checked here.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Manager_DfEENo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DfEENo Value)"
            End If
            Return Manager_TeacherLK?.DfEENo
        End Get
    End Property

    ''' <summary>
    ''' The fallback text Df EENo splits the key at its capital letters as written, not at word
    ''' boundaries.
    ''' </summary>
    Public ReadOnly Property Manager_DfEENo_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_DfEENo", sRes) Then sRes = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for this number is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' A Nothing or empty value hides the field in Edit mode.
                            If Manager_DfEENo = "" Then Return False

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
    ''' Returns the travel base text as stored. The MaxLength of 30 is not applied by this getter.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Manager_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TravelBase Value)"
            End If
            Return Manager_TeacherLK?.TravelBase
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key TravelBase with the text Travel Base.
    ''' </summary>
    Public ReadOnly Property Manager_TravelBase_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_TravelBase", sRes) Then sRes = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the travel base is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' In Edit mode a blank or missing travel base hides the field, and
                            ' other modes show it.
                            If Manager_TravelBase = "" Then Return False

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
    ''' Exposes only the nullable Guid reference held by the teacher lookup, not any description it
    ''' refers to.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Manager_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Manager_TeacherLK?.Area
        End Get
    End Property

    ''' <summary>
    ''' Uses the language key Area, which differs from the AreaDsc key used by Area_AreaDsc_Label.
    ''' </summary>
    Public ReadOnly Property Manager_Area_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_Area", sRes) Then sRes = XperiosLanguage.GetLanguageString("Area", "Area")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the manager's area is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' A Nothing area, either unset or from a missing lookup, hides the
                            ' field in Edit mode.
                            If Manager_Area Is Nothing Then Return False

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
    ''' Nullable Guid reference to the manager's faculty, read from the same lookup with the same
    ''' design-mode short-circuit.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Manager_Faculty As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Manager_TeacherLK?.Faculty
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key Faculty with the text Faculty.
    ''' </summary>
    Public ReadOnly Property Manager_Faculty_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_Faculty", sRes) Then sRes = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the faculty is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' In Edit mode the faculty is hidden when Nothing, and shown in other
                            ' modes whatever its value.
                            If Manager_Faculty Is Nothing Then Return False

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
    ''' Nullable Guid reference to the manager's line manager. It is returned as held, with no
    ''' lookup of the referenced record.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Manager_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Manager_TeacherLK?.LineManager
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key LineManager with the text Line Manager.
    ''' </summary>
    Public ReadOnly Property Manager_LineManager_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_LineManager", sRes) Then sRes = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the line manager is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Without a line manager set, Edit mode hides the field, and other
                            ' modes still show it.
                            If Manager_LineManager Is Nothing Then Return False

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
    ''' Free text up to the 1000-character MaxLength declared on VSEditor. This getter neither trims
    ''' nor truncates the value.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property Manager_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherQualification Value)"
            End If
            Return Manager_TeacherLK?.TeacherQualification
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key TeacherQualification with the text Teacher Qualification.
    ''' </summary>
    Public ReadOnly Property Manager_TeacherQualification_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_TeacherQualification", sRes) Then sRes = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the qualification is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Blank or missing qualification text hides the field in Edit mode.
                            If Manager_TeacherQualification = "" Then Return False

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
    ''' Long free text, with MaxLength 10000 declared. Whatever length the lookup holds is returned
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property Manager_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BioText Value)"
            End If
            Return Manager_TeacherLK?.BioText
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key BioText with the text Bio Text.
    ''' </summary>
    Public ReadOnly Property Manager_BioText_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_BioText", sRes) Then sRes = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the biography is decided in the same user-code-then-ViewMode order.
    ''' </summary>
    Public ReadOnly Property Manager_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Edit
                            ' Nothing and empty compare equal here, so an absent teacher lookup
                            ' hides the biography in Edit mode.
                            If Manager_BioText = "" Then Return False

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
    ''' A missing lookup is coalesced to False, the same as a teacher who is not a moderator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Manager_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Manager_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key VisionModerator with the text Vision Moderator.
    ''' </summary>
    Public ReadOnly Property Manager_VisionModerator_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_VisionModerator", sRes) Then sRes = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            Return sRes
        End Get
    End Property
    ''' <summary>
    ''' As with the other Boolean flags, Notspecified shows this field in every view mode.
    ''' </summary>
    Public ReadOnly Property Manager_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A missing lookup is coalesced to False, the same as a teacher without the administrator
    ''' flag.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Manager_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Manager_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    ''' <summary>
    ''' Label text for the administrator flag comes from UserGetLabelDsc under
    ''' Manager_VisionAdministrator first, then from the language key VisionAdministrator.
    ''' </summary>
    Public ReadOnly Property Manager_VisionAdministrator_Label As String
        Get
            Dim sRes = ""
            If Not UserGetLabelDsc("Manager_VisionAdministrator", sRes) Then sRes = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            Return sRes
        End Get
    End Property
#End Region
End Class
